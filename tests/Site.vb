Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A signed-in browser for the running site (TEST_URL, default http://127.0.0.1:8080): it opens the page and
''' posts it back with its view state and fields, as the browser's form does. Db changes the site's data.
''' </summary>
Public Class Site
    Public Shared ReadOnly Root As String = If(Environment.GetEnvironmentVariable("TEST_URL"), "http://127.0.0.1:8080")
    Private ReadOnly _client As HttpClient
    Public Property Url As String
    Public Property Html As String = ""

    Public Sub New(Optional signIn As Boolean = True)
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer(), .AllowAutoRedirect = True})
        If signIn Then Fetch("/Login.aspx?UserCode=U001")
    End Sub

    Public Function Fetch(path As String) As String
        Url = Root & path
        Html = _client.GetAsync(Url).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>Opens the page for a visit: Type 1 (laboratory) and today's date unless given, and any more query values.</summary>
    Public Shared Function Open(visitNo As String, ptNo As String, Optional more As String = "", Optional visitDate As String = Nothing, Optional type As Integer = 1) As Site
        Dim browser As New Site()
        browser.Fetch("/EMR/Investigation.aspx?VisitNo=" & visitNo & "&pt_no=" & ptNo & "&DoCode=D001&Type=" & type & "&VisitDate=" &
                   If(visitDate, Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)) & more)
        Return browser
    End Function

    ''' <summary>The form's fields as the browser would post them.</summary>
    Public Function Fields() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim tag As String = m.Value
            Dim name As String = Attr(tag, "name"), type As String = If(Attr(tag, "type"), "text").ToLower()
            If name Is Nothing OrElse tag.Contains("disabled=""disabled""") Then Continue For
            Select Case type
                Case "hidden", "text" : form(name) = If(Attr(tag, "value"), "")
                Case "checkbox", "radio" : If tag.Contains("checked=""checked""") Then form(name) = If(Attr(tag, "value"), "on")
            End Select
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim name As String = Attr(m.Groups(1).Value, "name")
            If name IsNot Nothing Then form(name) = Net.WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim name As String = Attr(m.Groups(1).Value, "name")
            Dim chosen As Match = Regex.Match(m.Groups(2).Value, "<option[^>]*selected=""selected""[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""[^>]*selected=""selected""")
            Dim first As Match = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
            If name IsNot Nothing Then form(name) = If(chosen.Success, chosen.Groups(1).Value & chosen.Groups(2).Value, If(first.Success, first.Groups(1).Value, ""))
        Next
        Return form
    End Function

    ''' <summary>
    ''' Posts the form back. trigger is a submit control's name (a button, or an image button with ".x"), or
    ''' "target:NAME" for a __doPostBack event; changes overrides or adds fields (Nothing removes one).
    ''' With a panel, it is that UpdatePanel's partial postback, and the response is the delta of the panels it refreshes.
    ''' </summary>
    Public Function Post(trigger As String, Optional changes As Dictionary(Of String, String) = Nothing, Optional argument As String = "", Optional panel As String = Nothing) As String
        Dim form = Fields()
        If panel IsNot Nothing Then
            form("ScriptManager1") = panel & "|" & trigger.Replace("target:", "")
            form("__ASYNCPOST") = "true"
        End If
        For Each key In form.Keys.Where(Function(k) k.EndsWith("$btnhidQtyChange") OrElse k.EndsWith("$btnhidToothChange")).ToList()
            form.Remove(key)
        Next
        If trigger.StartsWith("target:") Then
            form("__EVENTTARGET") = trigger.Substring(7)
            form("__EVENTARGUMENT") = argument
        ElseIf trigger.EndsWith(".x") Then
            form(trigger) = "5"
            form(trigger.Substring(0, trigger.Length - 2) & ".y") = "5"
        Else
            form(trigger) = "x"
        End If
        If changes IsNot Nothing Then
            For Each change In changes
                If change.Value Is Nothing Then form.Remove(change.Key) Else form(change.Key) = change.Value
            Next
        End If
        Dim body As String = String.Join("&", form.Select(Function(f) Net.WebUtility.UrlEncode(f.Key) & "=" & Net.WebUtility.UrlEncode(f.Value)))
        Dim request As New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = New StringContent(body, Text.Encoding.UTF8, "application/x-www-form-urlencoded")}
        If panel IsNot Nothing Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Html = _client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    Public Function PostJson(path As String, json As String) As String
        Return _client.PostAsync(Root & path, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>The name of the first control in the page whose id ends in the given id (a row's control: "grdItem", "btnRemove", row).</summary>
    Public Function FieldName(grid As String, id As String, row As Integer) As String
        Dim m As Match = Regex.Match(Html, "name=""(" & grid & "\$ctl" & (row + 2).ToString("00") & "\$" & id & ")""")
        Assert.True(m.Success, "No " & id & " in row " & row & " of " & grid)
        Return m.Groups(1).Value
    End Function

    ''' <summary>The text shown in the rows of a grid, one string a row, in the row's description div.</summary>
    Public Function Rows(grid As String) As List(Of String)
        Return Regex.Matches(Html, "id=""" & grid & "_ctl\d+_divItem_\d+""[^>]*>\s*([^<]*?)\s*<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>The text of a server label or the value of an input, by its id.</summary>
    Public Function Value(id As String) As String
        Dim m As Match = Regex.Match(Html, "<(span|input)[^>]*id=""" & id & """[^>]*>")
        If Not m.Success Then Return Nothing
        If m.Groups(1).Value = "input" Then Return Net.WebUtility.HtmlDecode(If(Attr(m.Value, "value"), ""))
        Return Regex.Match(Html.Substring(m.Index + m.Length), "^[^<]*").Value.Trim()
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        Dim m As Match = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, Net.WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class

''' <summary>The site's SQLite data, for setting up a case and reading what a job stored.</summary>
Public Module Db
    Private ReadOnly File As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "App_Data", "emr.db"))

    Public Function Execute(sql As String, ParamArray args() As Object) As Integer
        Return Run(sql, args, Function(cmd) cmd.ExecuteNonQuery())
    End Function

    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Return Run(sql, args, Function(cmd) cmd.ExecuteScalar())
    End Function

    Private Function Run(Of T)(sql As String, args() As Object, action As Func(Of SqliteCommand, T)) As T
        Using con As New SqliteConnection("Data Source=" & File & ";Version=3;FailIfMissing=True;"), cmd As New SqliteCommand(sql, con)
            con.Open()
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            Return action(cmd)
        End Using
    End Function
End Module
