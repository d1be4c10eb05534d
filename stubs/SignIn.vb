' Stand-in for the larger system's login, which is not part of this page. It signs in the user named by
' ?UserCode= (U001 when none is given) from the USERS table, puts HoCode, UserCode, UserName and DoCode into
' the session as the real login does, and returns to ReturnUrl.
Public Class SignIn
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim userCode As String = If(context.Request("UserCode"), "U001")
        Dim user As DataTable = Cylaza.Mediware.CAS.Domain.Db.Query("SELECT USER_CODE, USER_NAME, HO_CODE, DO_CODE FROM USERS WHERE USER_CODE = @p0", userCode)
        If user.Rows.Count = 0 Then
            context.Response.StatusCode = 403
            context.Response.Write("Unknown user.")
            Return
        End If
        context.Session("UserCode") = user.Rows(0)("USER_CODE")
        context.Session("UserName") = user.Rows(0)("USER_NAME")
        context.Session("HoCode") = user.Rows(0)("HO_CODE")
        context.Session("DoCode") = user.Rows(0)("DO_CODE")
        Dim back As String = If(context.Request("ReturnUrl"), "")
        If back.StartsWith("/") AndAlso Not back.StartsWith("//") Then
            context.Response.Redirect(back, False)
        Else
            context.Response.Write("Signed in as " & HttpUtility.HtmlEncode(user.Rows(0)("USER_NAME").ToString()) & ".")
        End If
    End Sub
End Class
