Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Insurance claim checks: the claim XML sent to the services, and the log of what they answered.</summary>
    Public Class CeedBLL
        Public Function LoadResponse(ptNo As String, doCode As String, visitNo As String) As DataTable
            Dim dt As DataTable = Db.Query("SELECT CLD_EDTDATE, CLC_MSG FROM CEEDLOG WHERE PT_NO = @p0 AND DO_CODE = @p1 AND VISIT_NO = @p2 ORDER BY ROWID", ptNo, doCode, visitNo)
            For Each r As DataRow In dt.Rows
                r("CLD_EDTDATE") = Date.ParseExact(r("CLD_EDTDATE").ToString(), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            Next
            Return dt
        End Function

        Public Sub SaveCEEDLog(consult As OpConsultDto, message As String)
            Db.Execute("INSERT INTO CEEDLOG VALUES (@p0, @p1, @p2, @p3, @p4)", Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture),
                       consult.VisitSlNo, consult.PatientNo, consult.DoctorCode, message)
        End Sub

        Public Function LoadSuggestedCPT(code As String) As DataTable
            Return Db.Query("SELECT CPT, DESCRIPTION AS Description FROM CPTMASTER WHERE CPT = @p0", code)
        End Function

        Public Function LoadSuggestedDiagnosis(code As String) As DataTable
            Return Db.Query("SELECT ICD_CODE, ICD_CODE || ' ' || ICD_DESC AS CodeDesc FROM ICDMASTER WHERE ICD_CODE = @p0", code)
        End Function

        Public Function Generate_CeedXML(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto)) As String
            Throw New NotImplementedException("Claim XML: issue 8")
        End Function

        Public Function Generate_AWMEREMedXML(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto)) As String
            Throw New NotImplementedException("Claim XML: issue 8")
        End Function

        Public Function Generate_eAuthorization(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto), consult As OpConsultDto,
                                                hospital As HospitalDto, resubmission As Boolean, disposition As String, ByRef authorizationId As String,
                                                filePath As String, cancel As Object, attachment As Object, observation As Object, comment As String, priorAuthorization As Boolean) As String
            Throw New NotImplementedException("eAuthorization XML: issue 8")
        End Function
    End Class
End Namespace
