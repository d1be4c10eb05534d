Namespace Cylaza.Mediware.CAS.Domain
    Public Class VisitBLL
        Public Function GetVisit(visitNo As String, ptNo As String, doCode As String, ipNo As String) As VisitDto
            ' The LEFT JOIN keeps the visit row even when no insurance record matches, and IFNULL
            ' turns both missing values into empty strings.
            Dim dt As DataTable = Db.Query("SELECT IFNULL(v.INS_SLNO, '') AS INS_SLNO, IFNULL(i.SCHEME_CODE, '') AS SCHEME_CODE FROM VISIT v " &
                                           "LEFT JOIN INSURANCE i ON i.INS_SLNO = v.INS_SLNO WHERE v.VISIT_NO = @p0 AND v.PT_NO = @p1 AND v.DO_CODE = @p2", visitNo, ptNo, doCode)
            Dim dto As New VisitDto
            ' When no visit matches, the caller still gets a new VisitDto, not Nothing. If several
            ' rows match, only the first is read.
            If dt.Rows.Count > 0 Then
                dto.InsuranceNo = dt.Rows(0)("INS_SLNO").ToString()
                dto.SchemeCode = dt.Rows(0)("SCHEME_CODE").ToString()
            End If
            Return dto
        End Function
    End Class
End Namespace
