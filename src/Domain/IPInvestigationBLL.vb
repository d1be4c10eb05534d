Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPInvestigationBLL
        ''' <summary>"Y" when the admission's line of that procedure and future date is billed, else "N".</summary>
        Public Function CheckItemBilling(pdCode As String, futureDate As String, doCode As String, ptNo As String, itemSlno As Double, prSlno As Integer) As String
            Return If(Db.Query("SELECT 1 FROM INVESTIGATION WHERE PD_CODE = @p0 AND IFNULL(FUTUREDATE, '') = @p1 AND DO_CODE = @p2 AND PT_NO = @p3 AND ITEMSLNO = @p4 " &
                               "AND IFNULL(IP_NO, '') <> '' AND BILLED = 'Y'", pdCode, futureDate, doCode, ptNo, itemSlno).Rows.Count > 0, "Y", "N")
        End Function
    End Class
End Namespace
