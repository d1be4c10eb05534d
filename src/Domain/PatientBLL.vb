Namespace Cylaza.Mediware.CAS.Domain
    Public Class PatientBLL
        Public Function GetPatientById(ptNo As String, name As String, mobile As String, email As String, idNo As String) As DataTable
            ' Returns the matching PT_NO row with the patient's name, e-mail and mobile. An
            ' unknown number gives an empty table.
            Return Db.Query("SELECT PT_NO, PTC_NAME, PTC_EMAIL, PTC_MOBILE FROM PATIENT WHERE PT_NO = @p0", ptNo)
        End Function
    End Class
End Namespace
