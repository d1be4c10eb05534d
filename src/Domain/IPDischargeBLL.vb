Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPDischargeBLL
        ''' <summary>The admission's discharge status; "" while the patient is not discharged.</summary>
        Public Function CheckDischarge(ipNo As String) As String
            Return If(Db.Scalar("SELECT IFNULL(DISCHARGESTATUS, '') FROM IPADMISSION WHERE IP_NO = @p0", ipNo), "").ToString()
        End Function

        ''' <summary>
        ''' Who has the discharge summary open. A call with "" opens it for the session's user when nobody has
        ''' it; one with "C" closes it again.
        ''' </summary>
        Public Function CheckDSOpenUser(ptNo As String, ipNo As String, cvSlno As String, action As String) As DataTable
            Dim user As String = If(System.Web.HttpContext.Current.Session("UserCode"), "").ToString()
            If action = "C" Then
                Db.Execute("UPDATE IPADMISSION SET DS_USER_OPEN = '' WHERE IP_NO = @p0 AND DS_USER_OPEN = @p1", ipNo, user)
            Else
                Db.Execute("UPDATE IPADMISSION SET DS_USER_OPEN = @p1 WHERE IP_NO = @p0 AND IFNULL(DS_USER_OPEN, '') = ''", ipNo, user)
            End If
            Return Db.Query("SELECT a.DS_USER_OPEN AS USER_OPEN, u.USER_NAME AS UserName FROM IPADMISSION a JOIN USERS u ON u.USER_CODE = a.DS_USER_OPEN " &
                            "WHERE a.IP_NO = @p0 AND a.PT_NO = @p1", ipNo, ptNo)
        End Function
    End Class
End Namespace
