Namespace Cylaza.Mediware.CAS.Domain
    Public Class BillingBLL
        Public Function GetAssameBillType(hoCode As Object) As DataTable
            Return Db.Query("SELECT MHC_DIGITALBILL FROM MULTIHOSPITAL WHERE HO_CODE = @p0", If(hoCode, "").ToString())
        End Function

        ''' <summary>Whether the insurance's co-pay category keeps its procedures out of the credit limit.</summary>
        Public Function GetCoperBasedOnCategory(insSlNo As String, pdCode As String) As DataTable
            Return Db.Query("SELECT IFNULL(COPAY_EXCLUDELIMIT, 'N') AS INC_EXCLUDELIMIT FROM INSURANCE WHERE INS_SLNO = @p0", insSlNo)
        End Function
    End Class
End Namespace
