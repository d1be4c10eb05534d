Namespace Cylaza.Mediware.CAS.Domain
    Public Class InsuranceBLL
        Public Function GetInsurancesByInsSlNo(insSlNo As String) As InsuranceDto
            ' Returns MAXLIMIT_OP for this insurance. Both no row and a NULL limit give
            ' MaxLimit_OP 0; any other value goes through CDbl.
            Dim limit As Object = Db.Scalar("SELECT MAXLIMIT_OP FROM INSURANCE WHERE INS_SLNO = @p0", insSlNo)
            Return New InsuranceDto With {.MaxLimit_OP = If(limit Is Nothing OrElse IsDBNull(limit), 0, CDbl(limit))}
        End Function
    End Class
End Namespace
