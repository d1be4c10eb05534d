Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Investigation orders: the procedure list, the saved order lines, billing state, templates and requests.</summary>
    Public Class InvestigationBLL
        ''' <summary>The columns grdItem binds, for saved order lines (INVESTIGATION i, PROCEDURES p).</summary>
        Private Const OrderColumns As String = "SELECT i.PD_CODE AS PdCode, p.PDC_DESC AS Description, p.CPT, i.QTY AS Qty, IFNULL(i.TOOTH,'') AS Tooth, i.RATE AS Rate, " &
            "IFNULL(i.REMARKS,'') AS Remarks, IFNULL(i.SCHEME,'N') AS Scheme, IFNULL(i.APPROVALREQUIRED,'N') AS ApprovalRequired, IFNULL(i.OUTLETCODE,'') AS OutletCode, " &
            "CASE i.APPROVALSTATUS WHEN 'A' THEN 'Approved' WHEN 'R' THEN 'Rejected' WHEN 'S' THEN 'Sent' ELSE 'NotApproved' END AS ApprovalStatus, " &
            "IFNULL(i.BILLED,'N') AS Billed, CAST(i.ITEMSLNO AS TEXT) AS ItemSlno, IFNULL(i.FUTUREDATE,'') AS FUTUREDATE, " &
            "CASE WHEN IFNULL(i.FUTUREDATE,'')='' THEN 'false' ELSE 'true' END AS IsFutureRequest, IFNULL(i.REQUESTEDDATE,'') AS RequestedDate, " &
            "IFNULL(i.ORDER_DATE,'') AS ORDER_DATE, i.PR_SLNO AS PRSlno, p.TYPE AS type, IFNULL(p.REPORTTYPE,'') AS ReportType, " &
            "IFNULL(i.APPREQREQUEST,'N') AS OPC_APPReqRequest, IFNULL(i.EXCLUDECREDITLIMIT,'N') AS ExcludeCreditLimit, '' AS PECODE, '' AS POCODE, " &
            "IFNULL(i.LB_CODE,'') AS OuCode, '' AS GIncSlNo, '' AS GPrSlNO, '' AS INS_SLNO, '' AS GPrcCode, '' AS GInstrns, '' AS GPecDesc, '' AS GDirection, " &
            "'' AS GClinicalInfo, '' AS PO_SLNO, '' AS ToothNo, '' AS ToothSlno, '' AS DETCOORDS, '' AS Surface, '' AS DPocPdCode, " &
            "i.RATE * (p.TXN_SALPER + p.TXN_CESSPER) / 100 AS taxAmount, p.TXN_SALPER AS TaxPer, p.TXN_CESSPER AS CessPer, IFNULL(i.PLAIN,'') AS Plain, " &
            "IFNULL(i.IVCONTRAST,'') AS IVContrast, IFNULL(i.RECTALCONTRAST,'') AS RectalContrast, IFNULL(i.ORALCONTRAST,'') AS OralContrast, " &
            "IFNULL(i.MANNITOL,'') AS Mannitol, p.PGC_ORDERCHECKLIST AS pgc_OrderChecklist, p.PGC_CHECKLISTMANDAT AS pgc_checklistmandat, " &
            "p.TESTGROUP AS testGroup, IFNULL(i.PRIORITY,'L') AS ProcedurePriority, i.PRIORITY AS Priority, i.LB_CODE, i.RATE * i.QTY AS Value, " &
            "IFNULL(o.OPC_DRAFT,'N') AS OPC_DRAFT FROM INVESTIGATION i JOIN PROCEDURES p ON p.PD_CODE = i.PD_CODE LEFT JOIN OPCONSULT o ON o.OPN_KEY = i.OPN_KEY "

        Public Function LoadInvestigations(opnKey As Long, type As InvestigationDto.InvestigationType, doCode As String, orderFrom As String) As DataTable
            Dim sql As String = OrderColumns & "WHERE i.OPN_KEY = @p0"
            If type > InvestigationDto.InvestigationType.All Then sql &= " AND p.TYPE = @p1"
            Return Db.Numeric(Db.Query(sql & " ORDER BY i.ITEMSLNO", opnKey, CInt(type)), "Qty", "Rate", "Value", "type")
        End Function

        ''' <summary>
        ''' Returns one doctor's lines on an admission, with the same columns as LoadInvestigations,
        ''' so grdItem binds either result. SaveDischrgeInvgst stores these lines with OPN_KEY NULL.
        ''' The left join to OPCONSULT then finds nothing, and OPC_DRAFT falls back to N.
        ''' </summary>
        Public Function LoadDischargeInvgst(ipNo As String, doCode As String) As DataTable
            Return Db.Numeric(Db.Query(OrderColumns & "WHERE i.IP_NO = @p0 AND i.DO_CODE = @p1 ORDER BY i.ITEMSLNO", ipNo, doCode), "Qty", "Rate", "Value", "type")
        End Function

        ''' <summary>
        ''' The procedures (and, for All or Template, the templates) a doctor can order: favourites only, the
        ''' doctor's department, or all; priced at the outpatient ("O") or inpatient ("I") rate, or the scheme's
        ''' rate when the visit has one; flagged when mapped to one of the ICD codes.
        ''' </summary>
        Public Function GetItems(type As InvestigationDto.InvestigationType, doCode As String, favouritesOnly As Boolean, schemeCode As String,
                                 insured As Boolean, search As String, schemeOnly As Boolean, opIp As String, deptWise As Boolean,
                                 insSlNo As String, icdCodes As List(Of String)) As DataTable
            ' Inpatient ("I") reads the scheme's IPRATE. Every other value of opIp reads OPRATE.
            Dim schemeRate As String = If(opIp = "I", "s.IPRATE", "s.OPRATE")
            ' Rate is the first non-null of the scheme rate, the procedure rate and 0. Example:
            ' opIp "I", no SCHEMEPROC row for this scheme and PDN_IPRATE 250 give Rate 250. With
            ' TXN_SALPER 5, taxAmount is 250 * 5 / 100 = 12.5.
            Dim rate As String = "IFNULL(" & schemeRate & ", IFNULL(" & If(opIp = "I", "p.PDN_IPRATE", "p.PDN_RATE") & ", 0))"
            Dim args As New List(Of Object) From {doCode, schemeCode, CInt(type), If(insured, "I", "Y"), "%" & search & "%"}
            ' With no ICD codes, the IN list is the single literal ''.
            Dim icd As String = "''"
            If icdCodes IsNot Nothing AndAlso icdCodes.Count > 0 Then
                ' Placeholders continue after the five fixed arguments. With two codes, args
                ' already holds five values, so the list becomes "@p5,@p6" and the codes are
                ' appended in that order.
                icd = String.Join(",", icdCodes.Select(Function(c, n) "@p" & (args.Count + n)))
                args.AddRange(icdCodes)
            End If
            ' The columns and their order must match the templates query, because the two are
            ' joined by UNION ALL and sorted by these names. Scheme and SchemeStatus depend only
            ' on s.COVERED. ICDSuggsn is Y when ICDPROCMAP links the procedure to any listed code.
            Dim procedures As String = "SELECT p.PD_CODE AS PdCode, p.PDC_DESC AS Description, IFNULL(p.CPT, '') AS CPT, IFNULL(p.OUTLET, '') AS Outlet, " &
                "IFNULL(p.OUTLETCODE, '') AS OutletCode, p.TYPE AS Type, IFNULL(p.REPORTTYPE, '') AS ReportType, IFNULL(p.PDN_REPEATDURATION, 0) AS Duration, " &
                "IFNULL(p.TXN_SALPER, 0) AS TaxPer, IFNULL(p.TXN_CESSPER, 0) AS CessPer, " & rate & " AS Rate, " &
                rate & " * IFNULL(p.TXN_SALPER, 0) / 100 AS taxAmount, " & rate & " * IFNULL(p.TXN_CESSPER, 0) / 100 AS CessAmount, " &
                "IFNULL(s.APPROVALREQ, 'N') AS ApprovalRequired, CASE WHEN s.COVERED = 'Y' THEN @p3 ELSE 'N' END AS Scheme, " &
                "CASE WHEN s.COVERED = 'Y' THEN 'Y' ELSE 'N' END AS SchemeStatus, IFNULL(p.PGC_ORDERCHECKLIST, 'N') AS pgc_OrderChecklist, " &
                "IFNULL(p.PGC_CHECKLISTMANDAT, 'N') AS pgc_checklistmandat, IFNULL(p.TESTGROUP, 'N') AS testGroup, IFNULL(p.CO_CODE, '') AS CoCode, 'N' AS Template, " &
                "CASE WHEN f.PD_CODE IS NULL THEN 'N' ELSE 'Y' END AS Favourite, " &
                "CASE WHEN EXISTS (SELECT 1 FROM ICDPROCMAP m WHERE m.PD_CODE = p.PD_CODE AND m.ICD_CODE IN (" & icd & ")) THEN 'Y' ELSE 'N' END AS ICDSuggsn " &
                "FROM PROCEDURES p LEFT JOIN SCHEMEPROC s ON s.PD_CODE = p.PD_CODE AND s.SCHEME_CODE = @p1 " &
                "LEFT JOIN FAVOURITE f ON f.PD_CODE = p.PD_CODE AND f.DO_CODE = @p0 " &
                "WHERE (@p2 = 0 OR p.TYPE = @p2) AND (p.PDC_DESC LIKE @p4 OR p.CPT LIKE @p4 OR p.PD_CODE LIKE @p4)"
            ' The left join to FAVOURITE leaves f.PD_CODE NULL for non-favourites. This filter
            ' therefore keeps favourites only; without it, the Favourite column just marks them.
            If favouritesOnly Then procedures &= " AND f.PD_CODE IS NOT NULL"
            ' Keeps only procedures in the department of the doctor in @p0. A doctor with no
            ' DOCTOR row gives a NULL department, and no procedure equals NULL.
            If deptWise Then procedures &= " AND p.DEPT_CODE = (SELECT DEPT_CODE FROM DOCTOR WHERE DO_CODE = @p0)"
            ' Keeps only items the scheme covers. In the type 0 branch below, this also leaves out
            ' the templates.
            If schemeOnly Then procedures &= " AND s.COVERED = 'Y'"
            ' Templates are listed under All and Template: PdCode is the template's code and Template is Y.
            Dim templates As String = "SELECT CAST(t.TM_CODE AS TEXT) AS PdCode, t.TMC_DESC AS Description, '' AS CPT, '' AS Outlet, '' AS OutletCode, 7 AS Type, " &
                "'' AS ReportType, 0.0 AS Duration, 0.0 AS TaxPer, 0.0 AS CessPer, 0.0 AS Rate, 0.0 AS taxAmount, 0.0 AS CessAmount, 'N' AS ApprovalRequired, 'N' AS Scheme, " &
                "'N' AS SchemeStatus, 'N' AS pgc_OrderChecklist, 'N' AS pgc_checklistmandat, 'N' AS testGroup, '' AS CoCode, 'Y' AS Template, 'N' AS Favourite, 'N' AS ICDSuggsn " &
                "FROM TEMPLATE t WHERE (t.DO_CODE = '' OR t.DO_CODE = @p0) AND t.TMC_DESC LIKE @p4"
            Dim sql As String
            ' Type 7 lists templates only. Type 0 lists procedures plus templates, unless
            ' schemeOnly is set, since templates always carry Scheme N. Any other type lists
            ' procedures of that type only, through the @p2 filter.
            Select Case CInt(type)
                Case 7 : sql = templates
                Case 0 : sql = procedures & If(schemeOnly, "", " UNION ALL " & templates)
                Case Else : sql = procedures
            End Select
            ' ICDSuggsn DESC puts ICD-mapped procedures first, Template DESC puts templates next,
            ' and the rest follow by description. Every argument is passed even when the chosen
            ' branch reads only some of them.
            Return Db.Numeric(Db.Query(sql & " ORDER BY ICDSuggsn DESC, Template DESC, Description", args.ToArray()), "Rate", "taxAmount", "CessAmount", "Duration", "TaxPer", "CessPer")
        End Function

        ''' <summary>"Y" billed, "S" approval request sent, "R" rejected, else "N", for one order line.</summary>
        Public Function CheckItemBilling(pdCode As String, doCode As String, ptNo As String, visitNo As String, ipNo As String, prSlno As String, itemSlno As Double) As String
            ' A saved line is found by PR_SLNO alone; prSlno is trimmed, and Nothing counts as
            ' empty. An unsaved line (prSlno empty) is matched by procedure, doctor, patient,
            ' visit and item number.
            Dim dt As DataTable = Db.Query("SELECT BILLED, APPROVALSTATUS FROM INVESTIGATION WHERE PR_SLNO = @p0 OR (@p0 = '' AND PD_CODE = @p1 AND DO_CODE = @p2 " &
                                           "AND PT_NO = @p3 AND VISIT_NO = @p4 AND ITEMSLNO = @p5)", If(prSlno, "").ToString().Trim(), pdCode, doCode, ptNo, visitNo, itemSlno)
            ' No matching line reads as not billed. When several rows match, only the first is
            ' read.
            If dt.Rows.Count = 0 Then Return "N"
            ' Billing outranks approval, so a billed line returns Y whatever its approval status.
            If dt.Rows(0)("BILLED").ToString() = "Y" Then Return "Y"
            ' Only S and R pass through. Example: a line not billed, with APPROVALSTATUS A,
            ' returns N.
            Select Case dt.Rows(0)("APPROVALSTATUS").ToString()
                Case "S", "R" : Return dt.Rows(0)("APPROVALSTATUS").ToString()
            End Select
            Return "N"
        End Function

        ''' <summary>
        ''' Returns the procedure's rate-edit flag and outpatient rate. An unknown code gives an
        ''' empty table.
        ''' </summary>
        Public Function CheckNNullPdCode(pdCode As String, hoCode As String) As DataTable
            Return Db.Query("SELECT PDC_RATEDIT, PDN_RATE FROM PROCEDURES WHERE PD_CODE = @p0", pdCode)
        End Function

        ''' <summary>The repeat interval of a procedure and when it was last billed for the patient.</summary>
        Public Function CheckProcedureTimePeriod(pdCode As String, doCode As String, ptNo As String, ipNo As String, visitNo As String) As DataTable
            ' BillDate starts as '' in the query so the column exists to be filled in below.
            Dim dt As DataTable = Db.Query("SELECT PDC_DESC, PDN_REPEATDURATION, '' AS BillDate FROM PROCEDURES WHERE PD_CODE = @p0", pdCode)
            ' BILLDATE is day-first text, which does not sort by date. The latest date is
            ' therefore found by parsing each row here, not by ordering in SQL.
            Dim bills As DataTable = Db.Query("SELECT BILLDATE FROM INVESTIGATION WHERE PD_CODE = @p0 AND PT_NO = @p1 AND BILLED = 'Y' AND IFNULL(BILLDATE,'') <> ''", pdCode, ptNo)
            ' Nothing is Date.MinValue, so the first date that parses replaces it.
            Dim last As Date = Nothing
            For Each r As DataRow In bills.Rows
                Dim d As Date
                ' Rows whose text does not match this exact 12-hour format with AM/PM are skipped.
                If Date.TryParseExact(r("BILLDATE").ToString(), "dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) AndAlso d > last Then last = d
            Next
            If dt.Rows.Count > 0 Then
                ' With no billed date, BillDate becomes DBNull. Otherwise the latest date is
                ' written back in the format it was read in. An unknown procedure returns the
                ' empty table.
                dt.Rows(0)("BillDate") = If(last = Nothing, CObj(DBNull.Value), last.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture))
            End If
            Return dt
        End Function

        ''' <summary>The latest earlier order of a procedure for the patient: when, by whom, where.</summary>
        Public Function GetProcedureDate(ptNo As String, pdCode As String) As DataTable
            ' "Latest" here means the highest PR_SLNO, not the latest ORDER_DATE text, and lines
            ' without an order date are skipped. The left joins keep the row when its doctor or
            ' hospital is not found, with NULL names.
            Return Db.Query("SELECT i.ORDER_DATE AS Pddate, p.PDC_DESC AS PdName, d.DOC_NAME AS Doctor, h.MHC_DESC FROM INVESTIGATION i " &
                            "JOIN PROCEDURES p ON p.PD_CODE = i.PD_CODE LEFT JOIN DOCTOR d ON d.DO_CODE = i.DO_CODE LEFT JOIN MULTIHOSPITAL h ON h.HO_CODE = i.HO_CODE " &
                            "WHERE i.PT_NO = @p0 AND i.PD_CODE = @p1 AND IFNULL(i.ORDER_DATE,'') <> '' ORDER BY i.PR_SLNO DESC LIMIT 1", ptNo, pdCode)
        End Function

        Public Function CheckRemarksRequired(pdCode As String) As String
            ' A missing procedure, returned as Nothing by Db.Scalar, gives N.
            Return If(Db.Scalar("SELECT REMARKSREQ FROM PROCEDURES WHERE PD_CODE = @p0", pdCode), "N").ToString()
        End Function

        Public Function CheckInvestgationBlock() As String
            ' Returns the INVGSTBLOCK parameter's value, or N when the setting is absent.
            Return If(Db.Scalar("SELECT PARAMVALUE FROM ECLAIMSETTINGS WHERE PARAMID = 'INVGSTBLOCK'"), "N").ToString()
        End Function

        Public Function GetExternalLab(labCode As String) As DataTable
            ' An empty or Nothing code lists every lab, and a code lists that lab only. Both cases
            ' are sorted by code.
            Return Db.Query("SELECT LB_CODE, LBC_DESC, LBC_EMAIL FROM EXTERNALLAB WHERE @p0 = '' OR LB_CODE = @p0 ORDER BY LB_CODE", If(labCode, "").ToString())
        End Function

        Public Function GetCustomer(visitNo As String, ptNo As String, doCode As String) As String
            ' Returns the customer code of this patient's visit with this doctor, or "" when no
            ' visit row matches.
            Return If(Db.Scalar("SELECT CU_CODE FROM VISIT WHERE VISIT_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2", visitNo, ptNo, doCode), "").ToString()
        End Function

        ''' <summary>
        ''' "A" when the amount goes beyond the customer's credit limit, "B" when the customer allows no credit
        ''' (limit 0) and there is an amount, else "".
        ''' </summary>
        Public Function GetPatientCreditLimit(ptNo As String, customer As String, visitDate As Date, amount As String) As String
            Dim limit As Object = Db.Scalar("SELECT CREDITLIMIT FROM CUSTOMER WHERE CU_CODE = @p0", customer)
            ' Thousands commas are stripped before Val reads the leading number. "1,250.50"
            ' becomes 1250.5, and text Val cannot read becomes 0.
            Dim total As Double = Val(If(amount, "").Replace(",", ""))
            ' No customer row, a NULL limit, or a total of zero or less gives "" before the limit
            ' is compared.
            If limit Is Nothing OrElse IsDBNull(limit) OrElse total <= 0 Then Return ""
            If CDbl(limit) = 0 Then Return "B"
            ' Example: a total of 1250.5 against limit 1000 gives A. Against limit 2000 it gives
            ' "", and against limit 0 it has already returned B.
            Return If(total > CDbl(limit), "A", "")
        End Function

        ''' <summary>The insured amount of the visit's orders in the modules other than the one named.</summary>
        Public Function GetInsuredAmount(moduleName As String, visitNo As String, ptNo As String, doCode As String) As String
            ' @p2 is the patient and @p3 the doctor, in the order the arguments are passed.
            Dim sum As Object = Db.Scalar("SELECT SUM(AMOUNT) FROM INSUREDORDER WHERE MODULE <> @p0 AND VISIT_NO = @p1 AND DO_CODE = @p3 AND PT_NO = @p2",
                                          moduleName, visitNo, ptNo, doCode)
            ' SUM over no rows is NULL and comes back as "0". Otherwise the sum is returned as
            ' text.
            Return If(IsDBNull(sum), "0", CStr(sum))
        End Function

        ''' <summary>A template's procedures with their rates: the scheme's when the visit has one (OPrate), else ProcRate.</summary>
        Public Function GetTemplateItems(type As InvestigationDto.InvestigationType, doCode As String, schemeCode As String, templateCode As String) As DataTable
            ' templateCode is @p0 and schemeCode is @p1. OPrate and OPApproved are NULL when the
            ' scheme has no row for the procedure. OPSchemeCovered is Y or NULL, never N. Items
            ' come in procedure-code order.
            Return Db.Numeric(Db.Query("SELECT p.PD_CODE AS PDCode, p.PDC_DESC AS Description, p.CPT, t.QTY AS CON_QTY, p.OUTLETCODE AS OutletCode, p.TYPE AS Type, " &
                            "p.REPORTTYPE AS reporttype, p.PGC_ORDERCHECKLIST AS pgc_OrderChecklist, p.PGC_CHECKLISTMANDAT AS pgc_checklistmandat, " &
                            "p.TXN_SALPER, p.TXN_CESSPER, p.PDN_RATE AS ProcRate, s.OPRATE AS OPrate, s.APPROVALREQ AS OPApproved, " &
                            "CASE WHEN s.COVERED = 'Y' THEN 'Y' END AS OPSchemeCovered FROM TEMPLATEITEM t JOIN PROCEDURES p ON p.PD_CODE = t.PD_CODE " &
                            "LEFT JOIN SCHEMEPROC s ON s.PD_CODE = p.PD_CODE AND s.SCHEME_CODE = @p1 WHERE t.TM_CODE = @p0 ORDER BY p.PD_CODE",
                            templateCode, schemeCode), "TXN_SALPER", "TXN_CESSPER", "ProcRate", "OPrate")
        End Function

        ''' <summary>"S" saved; "A" when a template of that description is already there for the doctor.</summary>
        Public Function SaveInvestigationTemplate(items As List(Of InvestigationDto), description As String, doCode As String) As String
            ' The duplicate check compares the trimmed description case-insensitively against
            ' shared templates (DO_CODE '') and the doctor's own. With doCode "", a template of
            ' that name for any doctor counts. description must not be Nothing, because Trim is
            ' called on it.
            If Db.Query("SELECT 1 FROM TEMPLATE WHERE UPPER(TMC_DESC) = UPPER(@p0) AND (DO_CODE = '' OR DO_CODE = @p1 OR @p1 = '')", description.Trim(), doCode).Rows.Count > 0 Then Return "A"
            Db.Execute("INSERT INTO TEMPLATE (TMC_DESC, DO_CODE) VALUES (@p0, @p1)", description.Trim(), doCode)
            ' The new template's code is read as the highest TM_CODE, so this read must follow the
            ' insert and come before the items are written.
            Dim code As Object = Db.Scalar("SELECT MAX(TM_CODE) FROM TEMPLATE")
            For Each item In items
                ' This is a positional insert of template code, procedure code and quantity. An
                ' empty items list still leaves the template saved, with no items.
                Db.Execute("INSERT INTO TEMPLATEITEM VALUES (@p0, @p1, @p2)", code, item.ProcedureCode, item.Quantity)
            Next
            Return "S"
        End Function

        Public Function GetPathologyRequest(ptNo As String, visitNo As String, pdCode As String, doCode As String, prSlno As Integer) As DataTable
            ' prSlno 0 returns every request for this procedure on the visit by this doctor,
            ' newest first.
            Return Db.Query("SELECT * FROM PATHOLOGYREQUEST WHERE PT_NO = @p0 AND VISIT_NO = @p1 AND PD_CODE = @p2 AND DO_CODE = @p3 AND (@p4 = 0 OR PR_SLNO = @p4) " &
                            "ORDER BY PR_SLNO DESC", ptNo, visitNo, pdCode, doCode, prSlno)
        End Function

        ''' <summary>
        ''' Saves an outpatient order: the consultation's comment, other investigations, priority and draft flag,
        ''' then each line (removed lines go, edited lines change, new lines are added) with its pathology
        ''' requests and radiology checklist. With investigation requests on, a line that asks for approval is
        ''' sent for it.
        ''' </summary>
        Public Function Save(items As List(Of InvestigationDto), consult As OpConsultDto, enableRequest As Boolean, comment As String, hoCode As Object, draft As String) As Boolean
            ' The consultation is keyed by visit, patient and doctor. When none exists, one is
            ' created with empty diagnosis and eAuthorization fields, and its key is read back as
            ' the highest OPN_KEY.
            Dim opnKey As Object = Db.Scalar("SELECT OPN_KEY FROM OPCONSULT WHERE VISIT_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2", consult.VisitSlNo, consult.PatientNo, consult.DoctorCode)
            If opnKey Is Nothing Then
                Db.Execute("INSERT INTO OPCONSULT (VISIT_NO, PT_NO, DO_CODE, OTHERDIAGNOSIS, EAUTHID, EAUTHFILENAME) VALUES (@p0, @p1, @p2, '', '', '')",
                           consult.VisitSlNo, consult.PatientNo, consult.DoctorCode)
                opnKey = Db.Scalar("SELECT MAX(OPN_KEY) FROM OPCONSULT")
            End If
            ' Runs for new and existing consultations alike, so these header fields are always
            ' overwritten. OtherInvgst has its doubled quotes collapsed first.
            Db.Execute("UPDATE OPCONSULT SET DOCTORSCOMMENT = @p1, OTHERINVGST = @p2, PRIORITY = @p3, OPC_DRAFT = @p4 WHERE OPN_KEY = @p0",
                       opnKey, comment, Unquote(consult.OtherInvgst), consult.Priority, consult.sInvgstDraft)
            For Each item In items
                ' Outpatient lines each keep their own priority, and ipNo "" leaves them without
                ' an admission.
                SaveLine(item, opnKey, "", consult.PatientNo, consult.VisitSlNo, consult.DoctorCode, hoCode, enableRequest, item.ProcdPriority)
            Next
            ' Returns True whenever the loop completes; this method has no False path.
            Return True
        End Function

        ''' <summary>Saves an inpatient or discharge order for the admission, as Save does for a visit.</summary>
        Public Function SaveDischrgeInvgst(items As List(Of InvestigationDto), discharge As DischargeInvestigationDTO, enableRequest As Boolean, comment As String, hoCode As Object) As Boolean
            For Each item In items
                ' Passes DBNull for the consultation key and "" for the visit. IP_NO carries the
                ' admission, and discharge.Priority becomes every line's priority.
                SaveLine(item, DBNull.Value, discharge.IPNo, discharge.PatientNo, "", discharge.DoCode, hoCode, enableRequest, discharge.Priority)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Collapses each doubled single quote, so "it''s" becomes "it's". Nothing becomes "".
        ''' </summary>
        Private Shared Function Unquote(value As String) As String
            Return If(value, "").Replace("''", "'")
        End Function

        ''' <summary>
        ''' An unset Date (Nothing, which is Date.MinValue) gives "". Other dates use the invariant
        ''' culture, so AM/PM markers do not follow the server's culture.
        ''' </summary>
        Private Shared Function DateText(value As Date, format As String) As String
            Return If(value = Nothing, "", value.ToString(format, Globalization.CultureInfo.InvariantCulture))
        End Function

        Private Sub SaveLine(item As InvestigationDto, opnKey As Object, ipNo As String, ptNo As String, visitNo As String, doCode As String, hoCode As Object,
                             enableRequest As Boolean, priority As String)
            ' Empty, Nothing and "0" (checked below) all mean the line has not been saved yet.
            Dim prSlno As String = If(item.PRSlno, "").Trim()
            If item.Removed Then
                ' A removed line is deleted only if it was saved and is not billed. Either way
                ' nothing else is written for it.
                If prSlno <> "" Then Db.Execute("DELETE FROM INVESTIGATION WHERE PR_SLNO = @p0 AND IFNULL(BILLED,'N') <> 'Y'", prSlno)
                Return
            End If
            ' Billed lines are left exactly as stored, including their checklist and pathology
            ' rows.
            If item.BilledStatus Then Return
            Dim future As String = DateText(item.FutureReqDate, "dd/MM/yyyy")
            ' Only future-dated lines get a requested date: the item's own date when set,
            ' otherwise now, in 12-hour format with AM/PM.
            Dim requested As String = If(future = "", "", If(item.Requesteddate = Nothing, Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture),
                                                              DateText(item.Requesteddate, "dd/MM/yyyy hh:mm:ss tt")))
            ' Approval is S when requests are enabled and the line asks for approval; otherwise it
            ' is empty.
            Dim approval As String = If(enableRequest AndAlso item.AppReqrequest = "Y", "S", "")
            ' Index n is @pn in both statements below: 0-16 line data, 17 OPN_KEY, 18 IP_NO, 19
            ' PT_NO, 20 VISIT_NO, 21 DO_CODE, 22 approval. Each statement then appends its own
            ' @p23.
            Dim values As Object() = {item.ProcedureCode, item.ItemSlno, item.Quantity, item.Rate, item.Tooth, Unquote(item.Remarks), If(item.sInsured = "", "N", item.sInsured),
                                      If(item.ApprovalRequired, "Y", "N"), item.AppReqrequest, future, requested, priority, item.OutletCode, item.ExternalLabCode,
                                      item.DocRateEdited, item.UserCode, If(hoCode, "").ToString(), opnKey, ipNo, ptNo, visitNo, doCode, approval}
            If prSlno = "" OrElse prSlno = "0" Then
                ' New lines start unbilled and not excluded from the credit limit. ORDER_DATE is
                ' now, passed as @p23.
                Db.Execute("INSERT INTO INVESTIGATION (PD_CODE, ITEMSLNO, QTY, RATE, TOOTH, REMARKS, SCHEME, APPROVALREQUIRED, APPREQREQUEST, FUTUREDATE, " &
                           "REQUESTEDDATE, PRIORITY, OUTLETCODE, LB_CODE, DOCRATEEDITED, USER_CODE, HO_CODE, OPN_KEY, IP_NO, PT_NO, VISIT_NO, DO_CODE, APPROVALSTATUS, " &
                           "BILLED, EXCLUDECREDITLIMIT, ORDER_DATE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, " &
                           "@p17, @p18, @p19, @p20, @p21, @p22, 'N', 'N', @p23)", values.Concat({Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)}).ToArray())
                ' The new line's key is read as the highest PR_SLNO, so the checklist and
                ' pathology rows below attach to it.
                prSlno = Db.Scalar("SELECT MAX(PR_SLNO) FROM INVESTIGATION").ToString()
            Else
                ' An edit keeps USER_CODE, HO_CODE and the consultation, admission, patient, visit
                ' and doctor columns as stored (@p15 to @p21 are passed but not read). Approval
                ' becomes S only when none is stored yet, so a stored R stays R when the line asks
                ' again.
                Db.Execute("UPDATE INVESTIGATION SET PD_CODE = @p0, ITEMSLNO = @p1, QTY = @p2, RATE = @p3, TOOTH = @p4, REMARKS = @p5, SCHEME = @p6, APPROVALREQUIRED = @p7, " &
                           "APPREQREQUEST = @p8, FUTUREDATE = @p9, REQUESTEDDATE = @p10, PRIORITY = @p11, OUTLETCODE = @p12, LB_CODE = @p13, DOCRATEEDITED = @p14, " &
                           "APPROVALSTATUS = CASE WHEN @p22 = 'S' AND IFNULL(APPROVALSTATUS,'') = '' THEN 'S' ELSE APPROVALSTATUS END WHERE PR_SLNO = @p23",
                           values.Concat({prSlno}).ToArray())
            End If
            ' Every checklist entry writes the same five columns of this line. RadChecklist and
            ' lstPathology must not be Nothing, because For Each over Nothing throws.
            For Each check In item.RadChecklist
                Db.Execute("UPDATE INVESTIGATION SET PLAIN = @p1, IVCONTRAST = @p2, RECTALCONTRAST = @p3, ORALCONTRAST = @p4, MANNITOL = @p5 WHERE PR_SLNO = @p0",
                           prSlno, check.Plain, check.IVContrast, check.RectalContrast, check.OralContrast, Unquote(check.Mannitol))
            Next
            For Each request In item.lstPathology
                ' Rows with this PR_SLNO are deleted before the insert, so a resave replaces the
                ' stored request instead of adding another.
                Db.Execute("DELETE FROM PATHOLOGYREQUEST WHERE PR_SLNO = @p0", prSlno)
                ' This is a positional insert. Pathdate uses a 24-hour format, unlike the 12-hour
                ' dates stored on INVESTIGATION.
                Db.Execute("INSERT INTO PATHOLOGYREQUEST VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)",
                           prSlno, ptNo, visitNo, doCode, item.ProcedureCode, request.RequestType, request.Specimen, request.ClinicalDetail, request.Radiologyfinding,
                           request.PreOperativeFind, If(request.IsPrevBiopsy, "Y", "N"), request.PrevBiopsyDetail, If(request.IsfutureBiopsy, "Y", "N"),
                           request.futureBiopsyDetail, request.haematologyDetail, request.Comments, DateText(request.Pathdate, "dd/MM/yyyy HH:mm:ss"))
            Next
        End Sub

        ''' <summary>Keeps the eAuthorization id and file of the visit's consultation on save (True), and clears them on cancel (False).</summary>
        Public Sub UpdateAuthorizationID(consult As OpConsultDto, authorized As Boolean)
            ' On cancel, both columns are set to "". When the consultation was never saved, no row
            ' matches and nothing changes.
            Db.Execute("UPDATE OPCONSULT SET EAUTHID = @p3, EAUTHFILENAME = @p4 WHERE VISIT_NO = @p0 AND PT_NO = @p1 AND DO_CODE = @p2",
                       consult.VisitSlNo, consult.PatientNo, consult.DoctorCode, If(authorized, consult.eAuthID, ""), If(authorized, consult.eAuthFileName, ""))
        End Sub
    End Class
End Namespace
