Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Reads and updates a doctor's consultation and VISIT flags. Every lookup keys on visit and
    ''' doctor, and some also on patient.
    ''' </summary>
    Public Class OpConsultBLL
        ''' <summary>The visit's consultation with the doctor; OpnKey 0 when there is none yet. The last argument is the page's "N" (not inpatient).</summary>
        Public Function GetOpConsultation(visitNo As String, ptNo As String, doCode As String, inpatient As String) As OpConsultDto
            ' The keys are set even when no row is found, so Save can still find or create the
            ' consultation from this dto.
            Dim dto As New OpConsultDto With {.VisitSlNo = visitNo, .PatientNo = ptNo, .DoctorCode = doCode}
            Dim dt As DataTable = Db.Query("SELECT * FROM OPCONSULT WHERE VISIT_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2", visitNo, ptNo, doCode)
            If dt.Rows.Count > 0 Then
                Dim r As DataRow = dt.Rows(0)
                ' OPN_KEY must hold a number for CLng. NULL text columns read as "" through
                ' ToString.
                dto.OpnKey = CLng(r("OPN_KEY"))
                dto.DoctorsComment = r("DOCTORSCOMMENT").ToString()
                dto.OtherInvgst = r("OTHERINVGST").ToString()
                dto.OtherDiagnosis = r("OTHERDIAGNOSIS").ToString()
                dto.Priority = r("PRIORITY").ToString()
                dto.sInvgstDraft = r("OPC_DRAFT").ToString()
                dto.eAuthID = r("EAUTHID").ToString()
                dto.eAuthFileName = r("EAUTHFILENAME").ToString()
            End If
            Return dto
        End Function

        Public Function IsEditable(visitNo As String, ptNo As String, doCode As String) As Boolean
            ' True only when this doctor's visit row has EDITABLE set to Y.
            Return Db.Query("SELECT 1 FROM VISIT WHERE VISIT_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2 AND EDITABLE = 'Y'", visitNo, ptNo, doCode).Rows.Count > 0
        End Function

        Public Function GetReconsultstatus(visitNo As String, doCode As String) As DataTable
            ' Returns the visit's status and reconsult flag for this doctor. No row gives an empty
            ' table.
            Return Db.Query("SELECT VSC_STATUS, RECONSULT FROM VISIT WHERE VISIT_NO = @p0 AND DO_CODE = @p1", visitNo, doCode)
        End Function

        ''' <summary>Opens a closed visit again for the reconsultation that the new order makes.</summary>
        Public Function ChangeReconsultStatus(visitNo As String, doCode As String) As Boolean
            ' True when Db.Execute reports more than zero rows changed, so an unknown visit gives
            ' False.
            Return Db.Execute("UPDATE VISIT SET VSC_STATUS = 'O', RECONSULT = 'N' WHERE VISIT_NO = @p0 AND DO_CODE = @p1", visitNo, doCode) > 0
        End Function

        ''' <summary>New orders wait for results, so the visit's results are no longer all ready.</summary>
        Public Sub UpdateRsltReadyStatus(visitNo As String, doCode As String)
            Db.Execute("UPDATE VISIT SET RESULTREADY = 'N' WHERE VISIT_NO = @p0 AND DO_CODE = @p1", visitNo, doCode)
        End Sub

        Public Function GetInsClaimFormStatus(ptNo As String, visitNo As String, doCode As String) As Boolean
            ' @p0 is the patient and @p1 the visit, in argument order. True only when CLAIMFORM is
            ' Y.
            Return Db.Query("SELECT 1 FROM VISIT WHERE VISIT_NO = @p1 AND PT_NO = @p0 AND DO_CODE = @p2 AND CLAIMFORM = 'Y'", ptNo, visitNo, doCode).Rows.Count > 0
        End Function
    End Class
End Namespace
