Namespace Cylaza.Mediware.CAS.Domain
    Public Class HospitalBLL
        ''' <summary>
        ''' Looks up the hospital row by HO_CODE alone. A Nothing hoCode is sent as "", and the two
        ''' flag columns are renamed for callers.
        ''' </summary>
        Public Function GetMultiHospital(name As String, hoCode As Object) As DataTable
            Return Db.Query("SELECT HO_CODE, MHC_DESC, ENABLECEED AS EnableCeed, ENABLEWINSOFT AS Enablewinsoft FROM MULTIHOSPITAL WHERE HO_CODE = @p0", If(hoCode, "").ToString())
        End Function
    End Class
End Namespace
