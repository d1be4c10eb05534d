Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Insurance claim checks: the claim XML sent to the services, and the log of what they answered.</summary>
    Public Class CeedBLL
        ''' <summary>
        ''' Rows come back in ROWID order, which for SaveCEEDLog's plain inserts normally follows
        ''' insertion, so the log reads oldest first.
        ''' </summary>
        Public Function LoadResponse(ptNo As String, doCode As String, visitNo As String) As DataTable
            Return Db.Query("SELECT CLD_EDTDATE, CLC_MSG FROM CEEDLOG WHERE PT_NO = @p0 AND DO_CODE = @p1 AND VISIT_NO = @p2 ORDER BY ROWID", ptNo, doCode, visitNo)
        End Function

        ''' <summary>
        ''' Values go in by position with no column list, so they depend on CEEDLOG's column order;
        ''' the invariant yyyy-MM-dd stamp sorts correctly as text.
        ''' </summary>
        Public Sub SaveCEEDLog(consult As OpConsultDto, message As String)
            Db.Execute("INSERT INTO CEEDLOG VALUES (@p0, @p1, @p2, @p3, @p4)", Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture),
                       consult.VisitSlNo, consult.PatientNo, consult.DoctorCode, message)
        End Sub

        ''' <summary>
        ''' Exact match on the code; an unknown code gives an empty table.
        ''' </summary>
        Public Function LoadSuggestedCPT(code As String) As DataTable
            Return Db.Query("SELECT CPT, DESCRIPTION AS Description FROM CPTMASTER WHERE CPT = @p0", code)
        End Function

        ''' <summary>
        ''' CodeDesc joins code and description with one space between them.
        ''' </summary>
        Public Function LoadSuggestedDiagnosis(code As String) As DataTable
            Return Db.Query("SELECT ICD_CODE, ICD_CODE || ' ' || ICD_DESC AS CodeDesc FROM ICDMASTER WHERE ICD_CODE = @p0", code)
        End Function

        ''' <summary>
        ''' No hospital is passed, so SenderID falls back to the session's hospital and FacilityID
        ''' is empty; no Type element is written and the ID is the visit number.
        ''' </summary>
        Public Function Generate_CeedXML(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto)) As String
            Return ClaimXml("Claim.Submission", "Claim", ptNo, visitNo, doCode, activities, Nothing, "", "")
        End Function

        ''' <summary>
        ''' Builds exactly the same claim submission as Generate_CeedXML.
        ''' </summary>
        Public Function Generate_AWMEREMedXML(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto)) As String
            Return ClaimXml("Claim.Submission", "Claim", ptNo, visitNo, doCode, activities, Nothing, "", "")
        End Function

        ''' <summary>
        ''' The prior authorization request for the visit, or its cancellation (cancel True): a new ID for a request,
        ''' the consultation's own for a cancellation, handed back in authorizationId. Without activities the
        ''' visit's saved lines that need approval are sent.
        ''' </summary>
        Public Function Generate_eAuthorization(ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto), consult As OpConsultDto,
                                                hospital As HospitalDto, resubmission As Boolean, disposition As String, ByRef authorizationId As String,
                                                fileName As String, cancel As Object, attachment As Object, observation As Object, comment As String, priorAuthorization As Boolean) As String
            ' Only a boxed True counts as cancelling; Nothing, False or any other value, such as
            ' the string "True", makes a request.
            Dim cancelling As Boolean = cancel IsNot Nothing AndAlso cancel.Equals(True)
            ' A new ID is "EA-", the visit number, "-" and the local time as yyyyMMddHHmmss, so
            ' two requests for one visit in the same second get the same ID.
            authorizationId = If(cancelling, consult.eAuthID, "EA-" & visitNo & "-" & Now.ToString("yyyyMMddHHmmss"))
            ' The caller's list is filled in place and keeps the loaded lines afterwards; a
            ' Nothing list throws here.
            If activities.Count = 0 Then
                ' Only lines flagged APPROVALREQUIRED = 'Y' for this visit, patient and doctor;
                ' NET is rate times quantity, e.g. rate 50 and quantity 2 give 100.
                For Each r As DataRow In Db.Query("SELECT i.PD_CODE, p.CPT, i.QTY, i.RATE * i.QTY AS NET, i.ORDER_DATE FROM INVESTIGATION i JOIN PROCEDURES p ON p.PD_CODE = i.PD_CODE " &
                                                  "WHERE i.VISIT_NO = @p0 AND i.PT_NO = @p1 AND i.DO_CODE = @p2 AND i.APPROVALREQUIRED = 'Y'", visitNo, ptNo, doCode).Rows
                    ' The CPT becomes the Activity Code and PD_CODE its ID; Start stays unset, so
                    ' ClaimXml stamps these lines with the transaction time.
                    activities.Add(New CeedDto With {.ProcedureCode = r("PD_CODE").ToString(), .InvId = r("CPT").ToString(), .Quantity = r("QTY").ToString(), .total = CDbl(r("NET"))})
                Next
            End If
            ' The authorization carries a Type of Cancellation or Request, and its ID is the one
            ' chosen above instead of the visit number.
            Return ClaimXml("Prior.Request", "Authorization", ptNo, visitNo, doCode, activities, hospital, disposition,
                            If(cancelling, "Cancellation", "Request"), authorizationId)
        End Function

        ''' <summary>A claim of the visit: header, member and payer, encounter, the consultation's diagnoses and the activities.</summary>
        Private Function ClaimXml(root As String, body As String, ptNo As String, visitNo As String, doCode As String, activities As List(Of CeedDto),
                                  hospital As HospitalDto, disposition As String, type As String, Optional id As String = Nothing) As String
            ' The LEFT JOIN keeps a visit without a consultation, with OPN_KEY NULL; IFNULL turns
            ' missing insurance or payer codes into empty strings.
            Dim visit As DataTable = Db.Query("SELECT IFNULL(v.INS_SLNO, '') AS INS_SLNO, IFNULL(v.CU_CODE, '') AS CU_CODE, o.OPN_KEY FROM VISIT v LEFT JOIN OPCONSULT o " &
                                              "ON o.VISIT_NO = v.VISIT_NO AND o.PT_NO = v.PT_NO AND o.DO_CODE = v.DO_CODE WHERE v.VISIT_NO = @p0 AND v.PT_NO = @p1 AND v.DO_CODE = @p2",
                                              visitNo, ptNo, doCode)
            ' With no visit row, member and payer are empty and opnKey is DBNull, and since
            ' OPN_KEY = NULL never matches, no diagnoses are written.
            Dim member As String = If(visit.Rows.Count > 0, visit.Rows(0)("INS_SLNO").ToString(), "")
            Dim payer As String = If(visit.Rows.Count > 0, visit.Rows(0)("CU_CODE").ToString(), "")
            Dim opnKey As Object = If(visit.Rows.Count > 0, visit.Rows(0)("OPN_KEY"), DBNull.Value)
            ' One dd/MM/yyyy HH:mm stamp serves TransactionDate, Encounter Start and every
            ' activity without its own Start, so they all agree.
            Dim now As String = Date.Now.ToString("dd/MM/yyyy HH:mm", Globalization.CultureInfo.InvariantCulture)
            Dim text As New Text.StringBuilder
            ' OmitXmlDeclaration makes the result start at the root element with no XML
            ' declaration line.
            Using x = System.Xml.XmlWriter.Create(text, New System.Xml.XmlWriterSettings With {.OmitXmlDeclaration = True})
                x.WriteStartElement(root)
                x.WriteStartElement("Header")
                ' Without a hospital the sender is the session's hospital code, or empty outside a
                ' signed-in session.
                x.WriteElementString("SenderID", If(hospital Is Nothing, If(Db.HoCode(), ""), hospital.HospitalSenderID))
                x.WriteElementString("ReceiverID", payer)
                x.WriteElementString("TransactionDate", now)
                ' Each document holds a single claim or authorization, hence the fixed count.
                x.WriteElementString("RecordCount", "1")
                x.WriteElementString("DispositionFlag", disposition)
                x.WriteEndElement()
                x.WriteStartElement(body)
                ' Claim submissions pass an empty type, so only authorizations get a Type element.
                If type <> "" Then x.WriteElementString("Type", type)
                ' The fallback applies only to Nothing; an empty id would be written as empty.
                x.WriteElementString("ID", If(id, visitNo))
                x.WriteElementString("MemberID", member)
                x.WriteElementString("PayerID", payer)
                x.WriteStartElement("Encounter")
                x.WriteElementString("FacilityID", If(hospital Is Nothing, "", hospital.HospitalPhSenderID))
                x.WriteElementString("PatientID", ptNo)
                x.WriteElementString("Start", now)
                x.WriteEndElement()
                ' The diagnoses are those of the consultation found above, ordered by level.
                For Each d As DataRow In Db.Query("SELECT ICD_CODE, ICD_LEVEL FROM DIAGNOSIS WHERE PT_NO = @p0 AND OPN_KEY = @p1 ORDER BY ICD_LEVEL", ptNo, opnKey).Rows
                    x.WriteStartElement("Diagnosis")
                    ' Level 1 is Principal and every other level, e.g. 2 or 3, is Secondary; CLng
                    ' needs a non-NULL level.
                    x.WriteElementString("Type", If(CLng(d("ICD_LEVEL")) = 1, "Principal", "Secondary"))
                    x.WriteElementString("Code", d("ICD_CODE").ToString())
                    x.WriteEndElement()
                Next
                For Each a In activities
                    x.WriteStartElement("Activity")
                    x.WriteElementString("ID", a.ProcedureCode)
                    ' Comparing with Nothing tests for DateTime's default value, so an unset Start
                    ' takes the transaction time.
                    x.WriteElementString("Start", If(a.Start = Nothing, now, a.Start.ToString("dd/MM/yyyy HH:mm", Globalization.CultureInfo.InvariantCulture)))
                    x.WriteElementString("Type", "3")
                    x.WriteElementString("Code", a.InvId)
                    x.WriteElementString("Quantity", a.Quantity)
                    ' Invariant culture keeps a dot as the decimal separator, e.g. 12.5 is written
                    ' "12.5" under any server culture.
                    x.WriteElementString("Net", a.total.ToString(Globalization.CultureInfo.InvariantCulture))
                    x.WriteElementString("Clinician", doCode)
                    x.WriteEndElement()
                Next
                ' These close the body and then the root; disposing the writer at End Using
                ' flushes it, so text is complete when it is read.
                x.WriteEndElement()
                x.WriteEndElement()
            End Using
            Return text.ToString()
        End Function
    End Class
End Namespace
