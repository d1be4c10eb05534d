Namespace Cylaza.Mediware.CAS.Domain
    Public Class MenuBLL
        ''' <summary>The user's menu rights in a module ("WE" the order screen, "IN" the insurance desk).</summary>
        Public Function GetUserMenuData(hoCode As Object, userCode As Object, userName As Object, moduleCode As String, menuType As String, parent As String) As DataTable
            Return Db.Query("SELECT CMENU_UNIQUEID FROM USERMENU WHERE USER_CODE = @p0 AND MODULE = @p1", If(userCode, "").ToString(), moduleCode)
        End Function
    End Class
End Namespace
