Namespace Cylaza.Mediware.CAS.Utility.Framework
    ''' <summary>The page helpers: session check, client scripts, the error log and date text.</summary>
    Public Class GenFunction
        ''' <summary>A request without a signed-in user goes to the sign-in, which comes back to the same address.</summary>
        Public Sub CheckSession()
            Dim ctx As HttpContext = HttpContext.Current
            If ctx.Session("UserCode") Is Nothing Then
                ctx.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(ctx.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>Registers a script block; with whenReady it runs once the document is ready.</summary>
        Public Sub RunScript(page As Page, script As String, whenReady As Boolean)
            If whenReady Then script = "$(document).ready(function() {   " & script & "});"
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        ''' <summary>Appends the message and the exception to App_Data\Log\yyyyMMdd.log.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, user As String, screen As String)
            Try
                Dim folder As String = Hosting.HostingEnvironment.MapPath("~/App_Data/Log/")
                IO.Directory.CreateDirectory(folder)
                IO.File.AppendAllText(IO.Path.Combine(folder, Now.ToString("yyyyMMdd") & ".log"), Now.ToString("HH:mm:ss ") & message & vbCrLf & If(ex Is Nothing, "", ex.ToString() & vbCrLf))
            Catch
            End Try
        End Sub

        ''' <summary>Reads text (or a DataRow value) in the exact format; False, and the target untouched, when it does not fit.</summary>
        Public Function ConvertToDate(value As Object, ByRef result As Date, format As String) As Boolean
            Dim parsed As Date
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            If TypeOf value Is Date Then
                result = CDate(value)
                Return True
            End If
            If Not Date.TryParseExact(value.ToString().Trim(), format, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsed) Then Return False
            result = parsed
            Return True
        End Function

        Public Function GetDateString(value As Date, format As String) As String
            Return value.ToString(format, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
