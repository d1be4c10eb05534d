Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

#Region "Save Investigation"
    ''' <summary>
    ''' Builds one InvestigationDto for each grid row that is not both billed and past approval, and
    ''' validates every field, stopping at the first failure. If enabled, it runs the external
    ''' code-edit check, then saves and updates the visit's reconsult status. It may also upload an
    ''' e-authorization request, and it reloads both grids. It returns False on any validation stop
    ''' or caught exception, after reporting to the user. Nothing is saved before the row loop ends,
    ''' so an early return leaves the stored order untouched.
    ''' </summary>
    Private Function SaveInvestigation() As Boolean
        ' totalAmount and VisitDate are declared outside the Try, so they keep their values from
        ' one grid row to the next and are still visible in the Catch.
        Dim totalAmount As Double
        Dim VisitDate As Date
        Try
            Dim lstInvestigations As New List(Of InvestigationDto)
            Dim _InvestigationBLL As New InvestigationBLL
            Dim objComment As New OpConsultDto
            Dim objAuthResponse As New OpConsultDto
            Dim objGen As New GenFunction
            Dim _OpConsultBLL As New OpConsultBLL
            Dim InsClaimFormStatus As String = ""
            Dim objDoctorSettings As New DoctorSettingsDto
            Dim _SettingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
            Dim _objHospitalSetup As New HospitalSettingsDto
            Dim dtObjs As New PathologyDTO

            ' Doctor settings are keyed on the session doctor code, while the visit and
            ' investigation lookups below use the DoCode request value.
            objDoctorSettings = _SettingsBLL.GetDoctorSettings(Session("DoCode"))
            _objHospitalSetup = _SettingsBLL.GetHospitalSettings()
            Dim ListCEED As New List(Of CeedDto)
            Dim Res_Status As String = "0"
            Dim strFilename As String = ""
            Dim hospitaldto As New HospitalDto
            Dim eAuthGeneratedID As String = ""
            Dim subErrorDesc As String = ""
            Dim _CEEDBLL As New Cylaza.Mediware.CAS.Domain.CeedBLL
            Dim xmlCEED As String = ""
            Dim strdirectory As String = ""
            Dim strFilepath As String = ""
            Dim stremc As String = ""
            Dim vresid As String = ""
            Dim eAuthServiceURL As String = ""
            Dim eAuthLoginName As String = ""
            Dim eAuthLoginPwd As String = ""
            Dim sxml As String = ""
            Dim CEEDERRDetail() As Object = Nothing
            Dim vssxmlline As String = ""
            Dim CEED_status As Integer = -1
            Dim eAuthLink As String = ""
            Dim DisPositionflag As String = ""
            Dim dsSetting As New DataTable
            Dim claimResponse As Boolean = False
            Dim InsuredAmount As String = ""
            Dim objVisit As New VisitDto
            Dim _VisitBLL As New VisitBLL
            Dim ValidationStatus As Integer = 0
            Dim CheckBlock As String = ""
            Dim EditedActivities As String = ""
            Dim highPriority As Boolean = False
            Dim isInsured As Boolean

            ' The visit counts as insured exactly when it has a non-empty insurance number, the
            ' same test LoadItems uses for the credit-limit label.
            objVisit = _VisitBLL.GetVisit(Request("VisitNo"), Request("Pt_no"), Request("DoCode"), "")
            If objVisit.InsuranceNo.Length > 0 Then
                isInsured = True
            Else
                isInsured = False
            End If

            ' Rejects a save with no rows and with both the comment and the other-investigation
            ' boxes blank. Resetting hdnChanged tells the client there is nothing pending.
            If grdItem.Rows.Count = 0 And txtComment.Value.Trim.Length = 0 And txtOtherInvgst.Value.Trim.Length = 0 Then
                RunScript("ShowError('Warning','No Procedures Selected.');", False)
                hdnChanged.Value = "0"
                Return False
            End If
            ' When hdnExtLabRequest is "Y", an external lab must be chosen before anything else is
            ' checked.
            If hdnExtLabRequest.Value = "Y" And cmbLab.SelectedValue = "" Then
                RunScript("ShowError('Warning','Select External Lab');", False)
                hdnChanged.Value = "0"
                cmbLab.Focus()
                Return False
            End If

            Dim dtInvstgs As New DataTable
            ' Loads the already stored investigations for this consultation key once, so each grid
            ' row can be matched against its saved state. CLng throws on an empty or non-numeric
            ' key, and the outer Catch turns that into the generic save error.
            dtInvstgs = _InvestigationBLL.LoadInvestigations(CLng(hdnOpnKey.Value), InvestigationDto.InvestigationType.All, Request("DoCode"), Request("OrderFrom"))

            For iIndex As Integer = 0 To grdItem.Rows.Count - 1

                Dim invstgtn As InvestigationDto = New InvestigationDto
                'Generate CEED 
                Dim dto As CeedDto = New CeedDto
                ' Per-row defaults treat a row as unbilled and not yet approved unless a stored
                ' match says otherwise.
                Dim iInvstgCnt As Integer = 0
                Dim sInvstBill As String = "N"
                Dim sApproved As String = "NotApproved"


                ' A stored row matches on procedure code, item serial number and future date.
                ' ItemSlno goes through Val, so an empty hidden value compares as 0.
                If dtInvstgs.Select("PdCode='" & CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value & "' and ItemSlno='" & Val(CType(grdItem.Rows(iIndex).FindControl("txtItemSlno"), HtmlInputHidden).Value) & "' and FutureDate= '" & CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value & "'").Length > 0 Then
                    Dim drTemp As DataRow = dtInvstgs.Select("PdCode='" & CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value & "' and ItemSlno='" & Val(CType(grdItem.Rows(iIndex).FindControl("txtItemSlno"), HtmlInputHidden).Value) & "' and FutureDate= '" & CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value & "'").FirstOrDefault()
                    ' Stored values replace the defaults only when the stored row is billed or its
                    ' approval has moved past NotApproved. Otherwise the row stays editable with
                    ' the defaults.
                    If drTemp("Billed") = "Y" Or drTemp("ApprovalStatus") <> "NotApproved" Then
                        sInvstBill = Convert.ToString(drTemp("Billed"))
                        sApproved = Convert.ToString(drTemp("ApprovalStatus"))
                    End If

                End If


                ' A row is skipped only when it is billed and its approval status is not
                ' NotApproved. For example, Billed = "Y" with ApprovalStatus = "NotApproved" still
                ' passes, and so does Billed = "N" with "Approved". Skipped rows still reach the
                ' claim-form check after this block.
                If sInvstBill = "N" Or sApproved = "NotApproved" Then
                    ' Orders opened with OrderFrom = "INS" are tagged "IN". Every other source is
                    ' tagged "WE".
                    If Request("OrderFrom") = "INS" Then
                        invstgtn.CallFrom = "IN"
                    Else
                        invstgtn.CallFrom = "WE"
                    End If

                    ' CheckBlock is fetched on every processed row but only read after the loop,
                    ' where it decides whether the EnableWinsoft path may block the save.
                    CheckBlock = _InvestigationBLL.CheckInvestgationBlock()
                    Dim date1 As String
                    invstgtn.ProcedureCode = CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value
                    Dim futuredate As DateTime = New DateTime()
                    ' futuredate becomes the typed future date at midnight, or the current time
                    ' when none is entered. It is used only as the start time of the code-edit
                    ' item built below.
                    If CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value <> "" Then
                        date1 = CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value & " 00:00"
                        objGen.ConvertToDate(date1, futuredate, "dd/MM/yyyy HH:mm")
                    Else
                        Dim currtime As DateTime = DateTime.Now
                        date1 = currtime.ToString("dd/MM/yyyy HH:mm", System.Globalization.CultureInfo.InvariantCulture)
                        objGen.ConvertToDate(date1, futuredate, "dd/MM/yyyy HH:mm")
                    End If
                    ' With CreditCheck = "Y", approval is forced for insured-scheme rows ("I")
                    ' when the patient credit check returns "A" or "B". Otherwise the row's own
                    ' txtApprovalRequired flag decides.
                    If Request("CreditCheck") = "Y" Then
                        Dim vistadt As Date
                        Dim LstCustRes As String
                        Dim vCustomer As String
                        objGen.ConvertToDate(Request("VisitDate"), vistadt, "dd/MM/yyyy")
                        vCustomer = _InvestigationBLL.GetCustomer(Request("VisitNo"), Request("Pt_no"), Request("DoCode"))
                        LstCustRes = _InvestigationBLL.GetPatientCreditLimit(Request("Pt_no"), vCustomer, vistadt, txtTotalSchemeAmount.Value)
                        If (LstCustRes = "A" Or LstCustRes = "B") And CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                            invstgtn.ApprovalRequired = True
                        Else
                            invstgtn.ApprovalRequired = IIf(CType(grdItem.Rows(iIndex).FindControl("txtApprovalRequired"), HtmlInputHidden).Value = "Y", True, False)
                        End If
                    Else
                        ''Get Checklimit for insurance patient
                        InsuredAmount = _InvestigationBLL.GetInsuredAmount("LAB", Request("VisitNo"), Request("Pt_no"), Request("DoCode"))

                        ' Commas are stripped because Val stops at the first comma. With a scheme
                        ' total of "1,200.50" and an insured amount of "300", totalAmount is
                        ' 1200.5 + 300 = 1500.5.
                        totalAmount = Val(txtTotalSchemeAmount.Value.Replace(",", "")) + Val(InsuredAmount)

                        ' CDbl reads the full formatted label written by LoadItems, while Val only
                        ' checks that the label starts with a non-zero number. With a label of
                        ' "1,000.00" and totalAmount 1500.5, an insured-scheme row needs approval.
                        ' A label of "0.00" never forces approval.
                        If CDbl(lblMaxCreditLimit.Text) < totalAmount And Val(lblMaxCreditLimit.Text) > 0 And CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                            invstgtn.ApprovalRequired = True
                        Else
                            invstgtn.ApprovalRequired = IIf(CType(grdItem.Rows(iIndex).FindControl("txtApprovalRequired"), HtmlInputHidden).Value = "Y", True, False)
                        End If

                    End If
                    ' Explicit requests win over the computed flag, checked in this order: the
                    ' ticked chkAppReq box, a hidden request of "Y", then "C", which cancels
                    ' approval. For an over-limit insured row on an INS order, approval is
                    ' cancelled and the request is marked "C". Any other row gets request "N".
                    If CType(grdItem.Rows(iIndex).FindControl("chkAppReq"), HtmlInputCheckBox).Checked = True Then
                        invstgtn.AppReqrequest = "Y"
                        invstgtn.ApprovalRequired = True
                    ElseIf CType(grdItem.Rows(iIndex).FindControl("hdnApprReqRequest"), HtmlInputHidden).Value = "Y" Then
                        invstgtn.AppReqrequest = "Y"
                        invstgtn.ApprovalRequired = True
                    ElseIf CType(grdItem.Rows(iIndex).FindControl("hdnApprReqRequest"), HtmlInputHidden).Value = "C" Then
                        invstgtn.AppReqrequest = "C"
                        invstgtn.ApprovalRequired = False
                    ElseIf CType(lblMaxCreditLimit.Text, Double) < (totalAmount) And Val(lblMaxCreditLimit.Text) > 0 And CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                        If Request("OrderFrom") = "INS" Then
                            invstgtn.AppReqrequest = "C"
                            invstgtn.ApprovalRequired = False
                        End If
                    Else
                        invstgtn.AppReqrequest = "N"
                        If Request("OrderFrom") = "INS" Then
                            invstgtn.ApprovalRequired = False
                        End If
                    End If

                    ' claimResponse latches True once any processed row needs approval. It is set
                    ' before the uninsured reset below, so it reflects the flag before that reset.
                    ' Later it gates the e-authorization upload.
                    If claimResponse = False Then
                        If invstgtn.ApprovalRequired Then
                            claimResponse = True
                        End If
                    End If
                    ' Uninsured visits never send a row for approval, whatever the checks above
                    ' decided.
                    If Not isInsured Then
                        invstgtn.ApprovalRequired = False
                    End If

                    dto.ProcedureCode = CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value
                    ' Only visible rows are queued for the external code-edit check, and only when
                    ' the EnableCeed or EnableWinsoft setting is "Y". Hidden (removed) rows are
                    ' still saved with Removed set.
                    If (EnableCeed = "Y" Or EnableWinsoft = "Y") And grdItem.Rows(iIndex).Visible = True Then

                        dto.InvId = CType(grdItem.Rows(iIndex).FindControl("hidCPT"), HtmlInputHidden).Value
                        dto.Quantity = CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Value
                        ' The rate comes from the row's display label. Val turns an empty or
                        ' non-numeric label into 0.
                        dto.total = Val(CType(grdItem.Rows(iIndex).FindControl("lblRate"), HtmlGenericControl).InnerText)
                        dto.CodeTerm = "CPT4v2012"
                        dto.Start = futuredate
                        ListCEED.Add(dto)

                    End If

                    invstgtn.ProcedureName = CType(grdItem.Rows(iIndex).FindControl("divItem"), HtmlGenericControl).InnerText
                    ' The quantity must be present, and the remarks too when the remarks box
                    ' carries the Mandatory class. Each failure focuses the offending field and
                    ' stops the whole save.
                    If String.IsNullOrEmpty(CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Value) Then
                        RunScript("ShowError('Warning','Quantity Cannot be Empty.');", False)
                        CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Focus()
                        Return False
                    End If
                    If (CType(grdItem.Rows(iIndex).FindControl("txtRemarks"), HtmlTextArea).Attributes("class").Contains("Mandatory") AndAlso String.IsNullOrEmpty(CType(grdItem.Rows(iIndex).FindControl("txtRemarks"), HtmlTextArea).Value)) Then
                        RunScript("ShowError('Warning','Remarks Required.');", False)
                        CType(grdItem.Rows(iIndex).FindControl("txtRemarks"), HtmlTextArea).Focus()
                        Return False
                    End If

                    ' Val returns 0 for "0" and also for text that does not start with a digit,
                    ' such as "abc", so both are rejected. The focus and select calls put the
                    ' cursor back in that quantity box.
                    If Val(CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Value) = 0 Then
                        objGen.RunScript(Me, "ShowError('Warning','Quantity cannot be zero')", False)
                        RunScript("setDatePicker();", False)
                        CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Focus()
                        RunScript("$('#" & grdItem.Rows(iIndex).FindControl("txtQty").ClientID & "').select();", False)
                        Return False
                    End If
                    invstgtn.Quantity = Val(CType(grdItem.Rows(iIndex).FindControl("txtQty"), HtmlInputText).Value)
                    invstgtn.Tooth = CType(grdItem.Rows(iIndex).FindControl("txtTooth"), HtmlInputText).Value
                    invstgtn.MHCode = Session("HoCode").ToString.Trim
                    invstgtn.BilledStatus = IIf(CType(grdItem.Rows(iIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y", True, False)
                    invstgtn.SchemeStatus = IIf(CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "I", True, False)
                    invstgtn.sInsured = CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value
                    ' ApprovalStatus is True for a row whose hidden status is Approved, Rejected
                    ' or Sent. Any other value, including empty, gives False.
                    invstgtn.ApprovalStatus = IIf(CType(grdItem.Rows(iIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Approved" Or CType(grdItem.Rows(iIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Rejected" Or CType(grdItem.Rows(iIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Sent", True, False)
                    invstgtn.Remarks = CType(grdItem.Rows(iIndex).FindControl("txtRemarks"), HtmlTextArea).Value
                    ' Single quotes in the remarks are doubled before the text is handed to the
                    ' save.
                    invstgtn.Remarks = invstgtn.Remarks.Replace("'", "''")
                    invstgtn.OutletCode = CType(grdItem.Rows(iIndex).FindControl("txtOutletCode"), HtmlInputHidden).Value
                    ' Only rows whose hidden status is "New" count as unedited. Every other status
                    ' marks the item as edited.
                    invstgtn.ItemEditted = IIf(CType(grdItem.Rows(iIndex).FindControl("hdnStatus"), HtmlInputHidden).Value = "New", False, True)
                    invstgtn.Removed = Not grdItem.Rows(iIndex).Visible
                    invstgtn.ExternalLabCode = cmbLab.SelectedValue
                    ' The rate and its edit flags are set only for a positive rate. Empty or zero
                    ' rates leave the DTO's own defaults.
                    If Not String.IsNullOrEmpty(CType(grdItem.Rows(iIndex).FindControl("txtRate"), HtmlInputText).Value) AndAlso Val(CType(grdItem.Rows(iIndex).FindControl("txtRate"), HtmlInputText).Value) > 0 Then

                        ' Doctor rate-edit rights apply only to non-scheme rows ("N") for which
                        ' CheckNNullPdCode returns False for this hospital code.
                        If CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "N" Then
                            If Not CheckNNullPdCode(invstgtn.ProcedureCode, Session("HoCode").ToString.Trim) Then
                                invstgtn.DocRateEditRights = True
                                ' hdnActualRate is one page-level field, not per row. It is
                                ' reformatted to hdnDecimalVal places with digit grouping off, so
                                ' Val reads the whole number. With 2 places, "1234.5" becomes
                                ' "1234.50", and a typed rate of 1300 marks the rate as edited.
                                hdnActualRate.Value = FormatNumber(Val(hdnActualRate.Value.Trim), hdnDecimalVal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                If Val(hdnActualRate.Value) <> Val(CType(grdItem.Rows(iIndex).FindControl("txtRate"), HtmlInputText).Value) Then
                                    invstgtn.DocRateEdited = "Y"
                                Else
                                    invstgtn.DocRateEdited = "N"
                                End If
                            Else
                                invstgtn.DocRateEdited = "N"
                                invstgtn.DocRateEditRights = False
                            End If
                        Else
                            invstgtn.DocRateEditRights = False
                            invstgtn.DocRateEdited = "N"
                        End If
                        invstgtn.Rate = Val(CType(grdItem.Rows(iIndex).FindControl("txtRate"), HtmlInputText).Value)
                    End If
                    invstgtn.UserCode = Session("UserCode")
                    If CType(grdItem.Rows(iIndex).FindControl("hdnProcType"), HtmlInputHidden).Value.Length > 0 Then
                        invstgtn.InvestType = CType(grdItem.Rows(iIndex).FindControl("hdnProcType"), HtmlInputHidden).Value
                    End If
                    invstgtn.ItemSlno = Val(CType(grdItem.Rows(iIndex).FindControl("txtItemSlno"), HtmlInputHidden).Value)
                    invstgtn.PRSlno = CType(grdItem.Rows(iIndex).FindControl("hdnPrSlno"), HtmlInputHidden).Value
                    invstgtn.FutureReq = CType(grdItem.Rows(iIndex).FindControl("hdnFutureRequestDate"), HtmlInputHidden).Value

                    Dim chckdateformation1 As Date
                    Dim prevdate As String
                    Dim strResultDate As Date

                    ' The previous future date is carried over when it parses as dd/MM/yyyy. A bad
                    ' value gives Nothing instead of stopping the save.
                    If CType(grdItem.Rows(iIndex).FindControl("hdnFutureDate"), HtmlInputHidden).Value <> "" Then
                        prevdate = CType(grdItem.Rows(iIndex).FindControl("hdnFutureDate"), HtmlInputHidden).Value

                        If Not objGen.ConvertToDate(prevdate, chckdateformation1, "dd/MM/yyyy") Then
                            invstgtn.PrevFutureDate = Nothing
                        Else
                            invstgtn.PrevFutureDate = chckdateformation1
                        End If

                    End If
                    ' A new future date must parse and must fall strictly after the visit date.
                    ' One equal to the visit date gives Compare = 0 and is rejected.
                    If CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value <> "" Then
                        Dim FutureReqDate As Date
                        Dim FutureReqDateStr As String
                        FutureReqDateStr = CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value
                        If Not objGen.ConvertToDate(FutureReqDateStr, FutureReqDate, "dd/MM/yyyy") Then
                            objGen.RunScript(Me, "ShowError('Warning','Invalid future request Date')", False)
                            CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Focus()
                            RunScript("setDatePicker();", False)
                            Return False
                        Else
                            ' The visit date is parsed here only when a future date is present,
                            ' and an unparseable visit date aborts the save through the Catch.
                            If Not objGen.ConvertToDate(Request("VisitDate"), VisitDate, "dd/MM/yyyy") Then
                                Throw New Exception("Invalid Visit Date")
                            End If
                            If Date.Compare(FutureReqDate, VisitDate) > 0 Then
                                invstgtn.FutureReqDate = FutureReqDate
                            Else
                                objGen.RunScript(Me, "ShowError('Warning','Invalid future request Date')", False)
                                CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Focus()
                                RunScript("setDatePicker();", False)
                                Return False
                            End If
                        End If

                        ' Requested and order dates round-trip in a 12-hour format with AM/PM.
                        ' Either one failing to parse throws and aborts the save.
                        If CType(grdItem.Rows(iIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value <> "" Then
                            Dim ReqestedDateStr As String
                            ReqestedDateStr = CType(grdItem.Rows(iIndex).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                            If Not objGen.ConvertToDate(ReqestedDateStr, strResultDate, "dd/MM/yyyy hh:mm:ss tt") Then
                                invstgtn.Requesteddate = Nothing
                                Throw New Exception("Invalid  Requested Date")
                            Else
                                invstgtn.Requesteddate = strResultDate
                            End If
                        End If

                        If CType(grdItem.Rows(iIndex).FindControl("hdnOrderDate"), HtmlInputHidden).Value <> "" Then
                            Dim invOrderDate As String
                            invOrderDate = CType(grdItem.Rows(iIndex).FindControl("hdnOrderDate"), HtmlInputHidden).Value
                            ' VB passes the Orderdate property ByRef through a temporary and
                            ' writes the parsed value back into the DTO.
                            If Not objGen.ConvertToDate(invOrderDate, invstgtn.Orderdate, "dd/MM/yyyy hh:mm:ss tt") Then
                                invstgtn.Orderdate = Nothing
                                Throw New Exception("Invalid  Order Date")
                            End If
                        End If

                    Else

                        ' Without a future date, both the future and requested dates are cleared.
                        ' Only the order date is carried.
                        invstgtn.FutureReqDate = Nothing
                        invstgtn.Requesteddate = Nothing

                        If CType(grdItem.Rows(iIndex).FindControl("hdnOrderDate"), HtmlInputHidden).Value <> "" Then
                            Dim invOrderDate As String
                            invOrderDate = CType(grdItem.Rows(iIndex).FindControl("hdnOrderDate"), HtmlInputHidden).Value
                            If Not objGen.ConvertToDate(invOrderDate, invstgtn.Orderdate, "dd/MM/yyyy hh:mm:ss tt") Then
                                invstgtn.Orderdate = Nothing
                                Throw New Exception("Invalid  Order Date")
                            End If
                        End If

                    End If

                    ' Duplicate check over every other non-removed row. Two rows clash when they
                    ' share a procedure code and the same non-blank future date. They also clash
                    ' when both have no future date and both are unbilled. For example, two
                    ' unbilled rows of the same code with blank dates give a count of 1 and stop
                    ' the save.
                    If CType(grdItem.Rows(iIndex).FindControl("hdnStatus"), HtmlInputHidden).Value <> "Removed" Then
                        For intrw2 As Integer = 0 To grdItem.Rows.Count - 1

                            If iIndex <> intrw2 Then
                                If CType(grdItem.Rows(intrw2).FindControl("hdnStatus"), HtmlInputHidden).Value <> "Removed" And CType(grdItem.Rows(intrw2).FindControl("txtfuturedate"), HtmlInputText).Value.Trim <> "" Then
                                    If CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = CType(grdItem.Rows(intrw2).FindControl("txtPdCode"), HtmlInputHidden).Value And CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value = CType(grdItem.Rows(intrw2).FindControl("txtfuturedate"), HtmlInputText).Value Then
                                        iInvstgCnt = iInvstgCnt + 1
                                    End If
                                End If
                                If CType(grdItem.Rows(intrw2).FindControl("hdnStatus"), HtmlInputHidden).Value <> "Removed" And CType(grdItem.Rows(intrw2).FindControl("txtfuturedate"), HtmlInputText).Value.Trim = "" And CType(grdItem.Rows(intrw2).FindControl("txtBilledStatus"), HtmlInputHidden).Value.Trim <> "Y" Then
                                    If CType(grdItem.Rows(iIndex).FindControl("txtPdCode"), HtmlInputHidden).Value = CType(grdItem.Rows(intrw2).FindControl("txtPdCode"), HtmlInputHidden).Value And CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Value.Trim = "" And CType(grdItem.Rows(iIndex).FindControl("txtBilledStatus"), HtmlInputHidden).Value.Trim <> "Y" Then
                                        iInvstgCnt = iInvstgCnt + 1
                                    End If
                                End If
                            End If
                        Next
                        If iInvstgCnt > 0 Then
                            objGen.RunScript(Me, "ShowError('Warning','Procedure duplicated on same day')", False)
                            RunScript("setDatePicker();", False)
                            CType(grdItem.Rows(iIndex).FindControl("txtfuturedate"), HtmlInputText).Focus()
                            Return False
                        End If
                    End If

                    ' A single row with priority "H" makes the whole consultation high priority
                    ' further down.
                    invstgtn.ProcdPriority = CType(grdItem.Rows(iIndex).FindControl("cmbPriority"), DropDownList).SelectedValue
                    If invstgtn.ProcdPriority = "H" Then
                        highPriority = True
                    End If
                    invstgtn.PECode = CType(grdItem.Rows(iIndex).FindControl("hdnPECODE"), HtmlInputHidden).Value
                    invstgtn.POCode = CType(grdItem.Rows(iIndex).FindControl("hdnPOCODE"), HtmlInputHidden).Value
                    invstgtn.lb_CODE = CType(grdItem.Rows(iIndex).FindControl("hdnOUCODE"), HtmlInputHidden).Value
                    invstgtn.GIncSlNo = CType(grdItem.Rows(iIndex).FindControl("hdnGincslno"), HtmlInputHidden).Value
                    invstgtn.GPrSlNO = CType(grdItem.Rows(iIndex).FindControl("hdnGprslno"), HtmlInputHidden).Value
                    invstgtn.GInsSlno = CType(grdItem.Rows(iIndex).FindControl("hdnGInsSlno"), HtmlInputHidden).Value
                    invstgtn.GPrcCode = CType(grdItem.Rows(iIndex).FindControl("hdnGPRCCode"), HtmlInputHidden).Value
                    invstgtn.GInstrns = CType(grdItem.Rows(iIndex).FindControl("hdnGInstrns"), HtmlInputHidden).Value
                    invstgtn.GPecDesc = CType(grdItem.Rows(iIndex).FindControl("hdnGPecDesc"), HtmlInputHidden).Value
                    invstgtn.GDirection = CType(grdItem.Rows(iIndex).FindControl("hdnGDirection"), HtmlInputHidden).Value
                    invstgtn.GClinicalInfo = CType(grdItem.Rows(iIndex).FindControl("hdnGClinicalInfo"), HtmlInputHidden).Value
                    invstgtn.DPoSlno = CType(grdItem.Rows(iIndex).FindControl("hdnDPoSlno"), HtmlInputHidden).Value
                    invstgtn.DTooth = CType(grdItem.Rows(iIndex).FindControl("hdnDToothNo"), HtmlInputHidden).Value
                    invstgtn.DToothSlno = CType(grdItem.Rows(iIndex).FindControl("hdnDToothSlNo"), HtmlInputHidden).Value
                    invstgtn.DSurface = CType(grdItem.Rows(iIndex).FindControl("hdnDSurface"), HtmlInputHidden).Value
                    invstgtn.DDETCOORDS = CType(grdItem.Rows(iIndex).FindControl("hdnDCoords"), HtmlInputHidden).Value
                    invstgtn.DPocPdCode = CType(grdItem.Rows(iIndex).FindControl("hdnDPocPdCode"), HtmlInputHidden).Value

                    ' Pathology request details for this row come from _dtPathology, matched on
                    ' procedure code and item serial number. The "Y" text flags for previous and
                    ' future biopsy become Booleans.
                    If Not _dtPathology Is Nothing AndAlso _dtPathology.Rows.Count > 0 Then
                        If _dtPathology.Select("Pdcode='" & invstgtn.ProcedureCode & "' and ItemSlno='" & invstgtn.ItemSlno & "' ").Count > 0 Then
                            Dim drpath() As DataRow = _dtPathology.Select("Pdcode='" & invstgtn.ProcedureCode & "' and ItemSlno='" & invstgtn.ItemSlno & "' ")
                            If drpath.Count > 0 Then
                                dtObjs = New PathologyDTO
                                For Each drItem As DataRow In drpath
                                    dtObjs.ProcedureCode = drItem("Pdcode")
                                    dtObjs.RequestType = drItem("ReqType")
                                    dtObjs.Specimen = drItem("Specimen")
                                    dtObjs.ClinicalDetail = drItem("ClinicalDetail")
                                    dtObjs.Radiologyfinding = drItem("Radiology")
                                    dtObjs.PreOperativeFind = drItem("PreOperative")
                                    If drItem("IsPrevBiopsy") = "Y" Then
                                        dtObjs.IsPrevBiopsy = True
                                    Else
                                        dtObjs.IsPrevBiopsy = False
                                    End If

                                    dtObjs.PrevBiopsyDetail = drItem("PrevBiopsyDetail")
                                    If drItem("IsFuturebiopsy") = "Y" Then
                                        dtObjs.IsfutureBiopsy = True
                                    Else
                                        dtObjs.IsfutureBiopsy = False
                                    End If
                                    dtObjs.futureBiopsyDetail = drItem("FutureBiopsyDet")
                                    dtObjs.haematologyDetail = drItem("Haematology")
                                    dtObjs.Comments = drItem("Comments")
                                    ' The pathology timestamp is parsed with seconds in 24-hour
                                    ' form, and its success result is not checked here.
                                    objGen.ConvertToDate(drItem("Datetime"), dtObjs.Pathdate, "dd/MM/yyyy HH:mm:ss")
                                    invstgtn.lstPathology.Add(dtObjs)
                                Next
                            End If
                        End If
                    End If

                    ' A radiology checklist is attached when any of its five fields has text, with
                    ' quotes in the mannitol note doubled. Only when all five are empty and the
                    ' row is flagged as needing a checklist does the save stop. The item name is
                    ' shown with quotes stripped so the script string stays valid.
                    If CType(grdItem.Rows(iIndex).FindControl("hdnPlain"), HtmlInputHidden).Value.Trim <> "" Or CType(grdItem.Rows(iIndex).FindControl("hdnIVContrast"), HtmlInputHidden).Value.Trim <> "" Or CType(grdItem.Rows(iIndex).FindControl("hdnRectalContrast"), HtmlInputHidden).Value.Trim <> "" Or CType(grdItem.Rows(iIndex).FindControl("hdnOralContrast"), HtmlInputHidden).Value.Trim <> "" Or CType(grdItem.Rows(iIndex).FindControl("txtMannitol"), HtmlTextArea).Value.Trim <> "" Then
                        Dim radcheck As New RadChecklist
                        radcheck.Plain = CType(grdItem.Rows(iIndex).FindControl("hdnPlain"), HtmlInputHidden).Value
                        radcheck.IVContrast = CType(grdItem.Rows(iIndex).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                        radcheck.RectalContrast = CType(grdItem.Rows(iIndex).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                        radcheck.OralContrast = CType(grdItem.Rows(iIndex).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                        radcheck.Mannitol = CType(grdItem.Rows(iIndex).FindControl("txtMannitol"), HtmlTextArea).Value.Replace("'", "''")
                        radcheck.ProcCode = invstgtn.ProcedureCode
                        radcheck.RCOrder = invstgtn.ItemSlno
                        invstgtn.RadChecklist.Add(radcheck)
                    ElseIf CType(grdItem.Rows(iIndex).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value = "Y" Then
                        RunScript("ShowError('Warning','Please enter Radiology checklist for " & CType(grdItem.Rows(iIndex).FindControl("divItem"), HtmlGenericControl).InnerText.Trim.Replace("'", "") & "')", True)
                        CType(grdItem.Rows(iIndex).FindControl("txtRemarks"), HtmlTextArea).Focus()
                        Return False
                    End If

                    ' Only rows that passed every check above reach the list handed to the save.
                    lstInvestigations.Add(invstgtn)

                End If

                ' The claim-form prompt runs for each non-removed row of a visit with no claim
                ' form on file. It applies to insured-scheme rows, rows with approval status "Y",
                ' or when CreditStatus is "Y". InsClaimFormStatus set to "N" stops any further
                ' prompting in this request.
                Dim InsClaimMsg As String = "Attach Inurance Form"
                If objDoctorSettings.ClaimFormAttach = "Y" And Not InsClaimFormStatus = "N" Then
                    If (CType(grdItem.Rows(iIndex).FindControl("hdnStatus"), HtmlInputHidden).Value <> "Removed") Then
                        If Not _OpConsultBLL.GetInsClaimFormStatus(Request("pt_no"), Request("VisitNo"), Request("DoCode")) Then
                            If (CType(grdItem.Rows(iIndex).FindControl("txtScheme"), HtmlInputHidden).Value = "I") Or (CType(grdItem.Rows(iIndex).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Y") Or CreditStatus = "Y" Then
                                ' The user's answer comes back in confirm_value on a later
                                ' postback. While it is empty, the dialog is shown and the save
                                ' stops at the Return False below.
                                If confirm_value.Value = "" Then
                                    InsClaimMsg = "<br />Do you want to attach claim form before ordering?"
                                    divconfirmInsFile.InnerText = InsClaimMsg
                                    RunScript("$('#divconfirmation').html('" & InsClaimMsg & "');", False)
                                    RunScript("ShowDialog();", False)
                                    InsClaimFormStatus = "N"
                                End If
                                ' "No" clears the answer and carries on without a form. Any other
                                ' answer clears it and checks for a form again. If there is still
                                ' none, the edit screen is opened and the save stops.
                                If confirm_value.Value = "No" Then
                                    RunScript("$('#confirm_value').val('');", False)
                                    confirm_value.Value = ""
                                    InsClaimFormStatus = "N"
                                Else
                                    If confirm_value.Value = "" Then
                                        Return False
                                    Else
                                        RunScript("$('#confirm_value').val('');", False)
                                        confirm_value.Value = ""
                                        If Not _OpConsultBLL.GetInsClaimFormStatus(Request("pt_no"), Request("VisitNo"), Request("DoCode")) Then
                                            RunScript("$('#Btnedit').click();", True)
                                            RunScript("ShowError('Info','Please attach insurance form to continue')", True)
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' The visit date is parsed again here because the parse above runs only for rows with
            ' a future date. It is required for the consultation record.
            If Not objGen.ConvertToDate(Request("VisitDate"), VisitDate, "dd/MM/yyyy") Then
                Throw New Exception("Invalid Visit Date")
            End If
            objComment.DoctorCode = Request("DoCode")
            objComment.VisitSlNo = Request("VisitNo")
            objComment.PatientNo = Request("pt_no")
            objComment.VisitDate = VisitDate
            objComment.UserCode = Session("UserCode")

            If dpSelect.SelectedIndex = 0 Then
                objComment.Priority = "L"
            ElseIf dpSelect.SelectedIndex = 1 Then
                objComment.Priority = "H"
            End If

            ' objComment.Priority ends as "H" when any processed row had priority "H", and as "L"
            ' otherwise.
            If highPriority Then
                objComment.Priority = "H"
            Else
                objComment.Priority = "L"
            End If

            objComment.DoctorsComment = txtComment.Value
            ' Single quotes in the other-investigation text are doubled, while the doctor's
            ' comment is passed as typed.
            objComment.OtherInvgst = txtOtherInvgst.Value.Replace("'", "''")
            ' The external code-edit check runs only when enabled and at least one visible row was
            ' queued. Its connection values come from the e-claim settings table by PARAMID, with
            ' DBNull read as an empty string.
            If (EnableCeed = "Y" Or EnableWinsoft = "Y") And ListCEED.Count > 0 Then
                Dim iRows As Integer
                Dim strCeedXml As String
                Dim URL As String
                Dim vMsgCode As String
                Dim vUserName As String
                Dim vPassword As String
                Dim vServiceId As String
                Dim vAvmereUser As String
                Dim vAvmerePwd As String

                strCeedXml = ""
                URL = ""
                vMsgCode = ""
                vUserName = ""
                vPassword = ""
                vServiceId = ""
                vAvmereUser = ""
                vAvmerePwd = ""

                dsSetting = _SettingsBLL.GetEClaimSettings()
                For iRows = 0 To dsSetting.Rows.Count - 1
                    Select Case dsSetting.Rows(iRows)("PARAMID")
                        Case "DHALINK"
                            eAuthServiceURL = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "DHALOGINNAME"
                            eAuthLoginName = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "DHALOGINPASSWORD"
                            eAuthLoginPwd = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "CEEDLINK"
                            URL = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "CEEDSERVICE"
                            vMsgCode = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "CEEDUSERNAME"
                            vUserName = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "CEEDPASSWORD"
                            vPassword = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "AVMERESERVICE"
                            vServiceId = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "AVMEREUSERNAME"
                            vAvmereUser = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "AVMEREPASSWORD"
                            vAvmerePwd = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "DHADISPOSITIONFLAG"
                            DisPositionflag = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "SENDERID"
                            hospitaldto.HospitalSenderID = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "PHSENDERID"
                            hospitaldto.HospitalPhSenderID = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        Case "EAUTHLINK"
                            eAuthLink = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                    End Select
                Next
                ' When both settings are "Y", the EnableWinsoft path is used and the EnableCeed
                ' XML is never built.
                If EnableWinsoft = "Y" Then
                    xmlCEED = _CEEDBLL.Generate_AWMEREMedXML(Request("pt_no"), Request("VisitNo"), Request("DoCode"), ListCEED)
                ElseIf EnableCeed = "Y" Then
                    strCeedXml = _CEEDBLL.Generate_CeedXML(Request("pt_no"), Request("VisitNo"), Request("DoCode"), ListCEED)
                End If

                ' A failed service call sets Res_Status to "1", logs the failure, and shows and
                ' blinks the response button. Exit Try then moves on, so response parsing is
                ' skipped but the save below still runs.
                Try
                    If EnableWinsoft = "Y" Then
                        Dim _WS_Addvantage As New AWMEREMed.AddVantageWS
                        ' vresid keeps only the second call's result, while CEEDERRDetail and sxml
                        ' come from the first call.
                        vresid = _WS_Addvantage.AddVantageEditCheckS(vServiceId, xmlCEED, vAvmereUser, vAvmerePwd, CEEDERRDetail, sxml)
                        vresid = _WS_Addvantage.AddVantage_CrossWalkEdits(10, xmlCEED, vAvmereUser, vAvmerePwd)
                    ElseIf EnableCeed = "Y" Then
                        Dim _CEEDwebservice As New CEEDService.GatewaySoapClient("GatewaySoap", URL)
                        CEED_status = _CEEDwebservice.DHCEG(vMsgCode, strCeedXml, vUserName, vPassword, CEEDERRDetail, sxml)
                    End If
                Catch ex As Exception
                    Res_Status = "1"
                    objGen.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
                    _CEEDBLL.SaveCEEDLog(objComment, ex.Message)
                    objGen.RunScript(Me, "$('#btnCeed').css('display', '');", True)
                    objGen.RunScript(Me, "Blink();", True)
                    Exit Try
                End Try

                If Res_Status = "0" Then
                    If EnableCeed = "Y" Or EnableWinsoft = "Y" Then
                        ' CEED_status is still -1 on the EnableWinsoft path and vresid is still ""
                        ' on the EnableCeed path. In practice this stops the save when the
                        ' EnableCeed service returns 0, showing and logging sxml.
                        If CEED_status = 0 And vresid = "" Then
                            RunScript("ShowError('Error','" & HttpUtility.JavaScriptStringEncode(sxml) & "');", False)
                            _CEEDBLL.SaveCEEDLog(objComment, sxml)
                            Return False
                        End If
                        Dim xmlDoc As New System.Xml.XmlDocument
                        ' The detail object is serialized to a timestamped file under the XML
                        ' folder beside the application and read back as text. For EnableWinsoft,
                        ' a default namespace declaration is removed so the unprefixed XPath
                        ' queries below can match.
                        If Not IsNothing(CEEDERRDetail) Then

                            Dim objStream As IO.StreamWriter
                            Dim xmlSerializer As System.Xml.Serialization.XmlSerializer
                            xmlSerializer = New System.Xml.Serialization.XmlSerializer(CEEDERRDetail.GetType)
                            strdirectory = Server.MapPath("..") & "\XML\"
                            strFilepath = "CEEDResponse_" & Format(Now, "dd-MM-yyyy HH-mm-ss") & ".xml"

                            strFilepath = strdirectory & strFilepath
                            objStream = New IO.StreamWriter(strFilepath)
                            xmlSerializer.Serialize(objStream, CEEDERRDetail)
                            objStream.Close()
                            vssxmlline = IO.File.ReadAllText(strFilepath)
                            If EnableWinsoft = "Y" Then
                                vssxmlline = vssxmlline.Replace(" xmlns=""http://www.winsoftsolution.com/""", "")
                            End If
                            xmlDoc.LoadXml(vssxmlline)
                        ElseIf CEED_status = -1 And vresid <> "" And EnableWinsoft = "Y" Then
                            RunScript("ShowError('Error','" & HttpUtility.JavaScriptStringEncode(vresid & " " & sxml) & "');", False)
                            _CEEDBLL.SaveCEEDLog(objComment, vresid & " " & sxml)
                            Return False
                        End If

                        Dim Xmlelmts As XmlNode
                        Dim Xmlelmts1 As XmlNode
                        ' Xmlelmts is tested only on the EnableWinsoft path and Xmlelmts1 only on
                        ' the EnableCeed path, so each stays unused on the other.
                        If EnableWinsoft = "Y" Then
                            Xmlelmts = xmlDoc.SelectSingleNode("//Edit")

                        Else
                            Xmlelmts1 = xmlDoc.SelectSingleNode("//Edit/Comment")
                        End If

                        If EnableWinsoft = "Y" Then
                            If Not IsNothing(Xmlelmts) Then
                                Dim i As Integer = 0
                                ' Each edit is matched to its activities by EditId. Matching
                                ' activity IDs are joined with a trailing "$" (ids A1 and A2 give
                                ' "A1$A2$") and later decide which rows need remarks. Each
                                ' activity adds a red line with its code's description, or the raw
                                ' code when no description is found.
                                For Each node3 As XmlNode In xmlDoc.SelectNodes("//Edit/Edit")
                                    Dim editid As String = node3("ID").InnerXml
                                    For Each node4 As XmlNode In xmlDoc.SelectNodes("//ActivityEdit")
                                        If node4("EditId").InnerXml = editid Then
                                            Dim actid As String = node4("ID").InnerXml

                                            If i = 0 Then
                                                EditedActivities = actid & "$"
                                            Else
                                                EditedActivities = EditedActivities & actid & "$"
                                            End If

                                            i = i + 1
                                            Dim CPTdescription As New DataTable

                                            CPTdescription = _CEEDBLL.LoadSuggestedCPT(node4("Code").InnerXml)

                                            If CPTdescription.Rows.Count > 0 Then
                                                stremc &= "<span class='ClsCEEDSpan' style='color: red; font-size: 12px;'>CPT Code : " & CPTdescription.Rows(0)("Description") & "</span>" & vbNewLine
                                            Else
                                                stremc &= "<span class='ClsCEEDSpan' style='color: red; font-size: 12px;'>CPT Code : " & node4("Code").InnerXml & "</span>" & vbNewLine
                                            End If
                                        End If
                                    Next

                                    ' The edit comment is split at its first colon. The part after
                                    ' it becomes a quoted, space-free code list, and the part up
                                    ' to and including it becomes the heading. For "Missing code:
                                    ' X1, X2", this gives "Missing code:" and "X1','X2". Without a
                                    ' colon, InStr returns 0, the whole comment becomes the codes
                                    ' and the heading is empty.
                                    Dim strSuggestedCodes As String = Right(node3("Comment").InnerXml, Len(node3("Comment").InnerXml) - InStr(node3("Comment").InnerXml, ":")).Replace(",", "','")
                                    Dim strEditComment As String = Left((node3("Comment").InnerXml), InStr(node3("Comment").InnerXml, ":")).Replace(",", "','")

                                    strSuggestedCodes = strSuggestedCodes.Replace(" ", "")
                                    stremc &= strEditComment

                                    Dim dtSuggestedDiagnosis As New DataTable
                                    If strSuggestedCodes <> "" Then
                                        dtSuggestedDiagnosis = _CEEDBLL.LoadSuggestedDiagnosis(strSuggestedCodes)
                                        ' The first suggested diagnosis description is used when
                                        ' found. Otherwise the raw comment is appended.
                                        If dtSuggestedDiagnosis.Rows.Count > 0 Then
                                            stremc &= dtSuggestedDiagnosis.Rows(0)("CodeDesc") & vbNewLine
                                        Else

                                            stremc &= node3("Comment").InnerXml & vbNewLine
                                        End If
                                    Else
                                        stremc &= node3("Comment").InnerXml & vbNewLine
                                    End If


                                Next
                            Else
                                ' With no edits in the response, status 1 or vresid "1" counts as
                                ' success. Only the EnableWinsoft path sets ValidationStatus,
                                ' which later allows a blocked save.
                                If CEED_status = 1 Or vresid = "1" Then
                                    stremc = "Success"
                                    ValidationStatus = 1
                                Else
                                    stremc = "Not Processed"
                                End If

                            End If
                        ElseIf EnableCeed = "Y" Then
                            If Not IsNothing(Xmlelmts1) Then
                                ' The EnableCeed response is read the same way, but its edits are
                                ' the top-level Edit nodes and no activity IDs are collected.
                                For Each node1 As XmlNode In xmlDoc.SelectNodes("//Edit")
                                    Dim editid As String = node1("ID").InnerXml

                                    For Each node2 As XmlNode In xmlDoc.SelectNodes("//ActivityEdit")
                                        ''for activitynode code---------------
                                        If node2("EditId").InnerXml = editid Then
                                            Dim CPTdescription As New DataTable

                                            CPTdescription = _CEEDBLL.LoadSuggestedCPT(node2("Code").InnerXml)

                                            If CPTdescription.Rows.Count > 0 Then
                                                stremc &= "<span class='ClsCEEDSpan' style='color: red; font-size: 12px;'>CPT Code : " & CPTdescription.Rows(0)("Description") & "</span>" & vbNewLine
                                            Else
                                                stremc &= "<span class='ClsCEEDSpan' style='color: red; font-size: 12px;'>CPT Code : " & node2("Code").InnerXml & "</span>" & vbNewLine
                                            End If

                                        End If

                                    Next

                                    Dim strSuggestedCodes As String = Right(node1("Comment").InnerXml, Len(node1("Comment").InnerXml) - InStr(node1("Comment").InnerXml, ":")).Replace(",", "','")
                                    Dim strEditComment As String = Left((node1("Comment").InnerXml), InStr(node1("Comment").InnerXml, ":")).Replace(",", "','")

                                    strSuggestedCodes = strSuggestedCodes.Replace(" ", "")
                                    stremc &= strEditComment

                                    Dim dtSuggestedDiagnosis As New DataTable
                                    If strSuggestedCodes <> "" Then
                                        dtSuggestedDiagnosis = _CEEDBLL.LoadSuggestedDiagnosis(strSuggestedCodes)
                                        If dtSuggestedDiagnosis.Rows.Count > 0 Then
                                            stremc &= dtSuggestedDiagnosis.Rows(0)("CodeDesc") & vbNewLine
                                        Else
                                            stremc &= node1("Comment").InnerXml & vbNewLine
                                        End If
                                    Else
                                        stremc &= node1("Comment").InnerXml & vbNewLine
                                    End If

                                Next

                            Else
                                If CEED_status = 1 Or vresid = "1" Then
                                    stremc = "Success"

                                Else
                                    stremc = "Not Processed"
                                End If

                            End If

                        End If
                    End If

                    ' The log entry is cut to 3999 characters when the text exceeds 4000. A
                    ' message of exactly 4000 is logged whole.
                    If EnableWinsoft = "Y" Then
                        RunScript("ShowSuccess('" & HttpUtility.JavaScriptStringEncode(stremc) & "');", False)
                        If Len(stremc) > 4000 Then
                            _CEEDBLL.SaveCEEDLog(objComment, Left(stremc, 3999))

                        Else
                            _CEEDBLL.SaveCEEDLog(objComment, stremc)
                        End If

                    ElseIf EnableCeed = "Y" Then
                        ' sxml starts as "", so success is shown only when the service leaves it
                        ' as Nothing. Otherwise sxml is shown and logged as an error, and the save
                        ' below still runs.
                        If IsNothing(sxml) Then
                            RunScript("ShowSuccess('" & HttpUtility.JavaScriptStringEncode(stremc) & "');", False)
                            If Len(stremc) > 4000 Then
                                _CEEDBLL.SaveCEEDLog(objComment, Left(stremc, 3999))

                            Else
                                _CEEDBLL.SaveCEEDLog(objComment, stremc)
                            End If
                        Else
                            RunScript("ShowError('Error','" & HttpUtility.JavaScriptStringEncode(sxml) & "');", False)
                            _CEEDBLL.SaveCEEDLog(objComment, sxml)
                        End If
                    End If
                End If

            End If

            ' The blocking path applies only to EnableWinsoft with the block setting "Y". A clean
            ' validation saves at once. The first failed attempt stores the messages in ViewState
            ' and stops. A later attempt saves only if every visible row whose code matches an
            ' edited activity ID has remarks.
            If EnableWinsoft = "Y" And CheckBlock = "Y" Then
                If ValidationStatus = 1 Then
                    _InvestigationBLL.Save(lstInvestigations, objComment, _objHospitalSetup.EnableInvgstRequest, txtComment.Value, Session("HoCode"), "")
                Else
                    If ViewState("PrevComment") <> "" Then
                        ' Splitting "A1$A2$" gives A1, A2 and an empty last entry. If no visible
                        ' row matches any entry, ValidationStatus stays 0 and the save is refused.
                        Dim orders() As String = EditedActivities.Split("$"c)
                        For ordercnt As Integer = 0 To orders.Length - 1
                            For intrw As Integer = 0 To grdItem.Rows.Count - 1
                                Dim drvisibility As Boolean = Not grdItem.Rows(intrw).Visible
                                If CType(grdItem.Rows(intrw).FindControl("txtPdCode"), HtmlInputHidden).Value = orders(ordercnt) And drvisibility = False Then
                                    If CType(grdItem.Rows(intrw).FindControl("txtRemarks"), HtmlTextArea).Value <> "" Then
                                        ValidationStatus = 1
                                    Else
                                        ValidationStatus = 0
                                        RunScript("ShowError('Warning','Remarks Cannot be Empty.');", False)
                                        CType(grdItem.Rows(intrw).FindControl("txtRemarks"), HtmlTextArea).Focus()
                                        Return False
                                    End If
                                End If
                            Next
                        Next
                        If ValidationStatus = 1 Then
                            _InvestigationBLL.Save(lstInvestigations, objComment, _objHospitalSetup.EnableInvgstRequest, txtComment.Value, Session("HoCode"), "")
                        Else
                            ViewState("PrevComment") = stremc
                            RunScript("ShowError('Error','Investigation validation failed');", False)
                            Return False
                        End If

                    Else
                        ViewState("PrevComment") = stremc

                        RunScript("ShowError('Error','Investigation validation failed');", False)
                        Return False
                    End If

                    ' After a save through the retry path, PrevComment holds the latest messages.
                    ViewState("PrevComment") = stremc
                End If

            Else
                ' In the other path, a draft save turns off the investigation-request flag and
                ' marks the comment as a draft. A consultation that was previously a draft is
                ' saved with InvDraft = "Y".
                Dim InvDraft As String = "N"
                Dim EnableReq As Boolean = _objHospitalSetup.EnableInvgstRequest
                If hdnDraft.Value = "Y" Then
                    EnableReq = False
                    objComment.sInvgstDraft = "Y"
                ElseIf hdnPrevDraft.Value = "Y" Then
                    InvDraft = "Y"
                End If
                _InvestigationBLL.Save(lstInvestigations, objComment, EnableReq, txtComment.Value, Session("HoCode"), InvDraft)
            End If

            Dim _ReconsultBLL As New OpConsultBLL

            Dim loadstatus As New DataTable

            ' The result-ready status is refreshed before the reconsult status is read, so the
            ' check sees the state after this save.
            _ReconsultBLL.UpdateRsltReadyStatus(Request("VisitNo"), Request("DoCode"))

            loadstatus = _ReconsultBLL.GetReconsultstatus(Request("VisitNo"), Request("DoCode"))

            If Not loadstatus Is Nothing Then
                If loadstatus.Rows.Count > 0 Then
                    ' The first pair uses And, so both DBNull tests run. AndAlso then keeps the
                    ' string comparisons from running on DBNull values. A completed visit ("C")
                    ' marked for reconsult ("Y") has its status changed, and a failure there is
                    ' only reported, since the save has already happened.
                    If (Not IsDBNull(loadstatus.Rows(0)("VSC_STATUS")) And Not IsDBNull(loadstatus.Rows(0)("RECONSULT"))) AndAlso (loadstatus.Rows(0)("VSC_STATUS") = "C" And loadstatus.Rows(0)("RECONSULT") = "Y") Then
                        If Not _ReconsultBLL.ChangeReconsultStatus(Request("VisitNo"), Request("Docode")) Then
                            RunScript("ShowError('Error','Unable to update visit status');", False)
                        End If
                    End If
                End If
            End If
            ' The e-authorization upload needs the hospital setting, at least one grid row, a row
            ' that required approval, and a visible first grid row.
            If _objHospitalSetup.EnableEauth = "Y" And grdItem.Rows.Count > 0 Then
                If claimResponse AndAlso grdItem.Rows(0).Visible Then

                    '*** CheckAuthorization ***
                    dsSetting = _SettingsBLL.GetEClaimSettings()
                    For iRows As Integer = 0 To dsSetting.Rows.Count - 1
                        Select Case dsSetting.Rows(iRows)("PARAMID")
                            Case "DHALINK"
                                eAuthServiceURL = dsSetting.Rows(iRows)("PARAMVALUE")
                            Case "DHALOGINNAME"
                                eAuthLoginName = dsSetting.Rows(iRows)("PARAMVALUE")
                            Case "DHALOGINPASSWORD"
                                eAuthLoginPwd = dsSetting.Rows(iRows)("PARAMVALUE")
                            Case "DHADISPOSITIONFLAG"
                                DisPositionflag = dsSetting.Rows(iRows)("PARAMVALUE")
                            Case "SENDERID"
                                hospitaldto.HospitalSenderID = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                            Case "PHSENDERID"
                                hospitaldto.HospitalPhSenderID = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                            Case "EAUTHLINK"
                                eAuthLink = IIf(IsDBNull(dsSetting.Rows(iRows)("PARAMVALUE")), "", dsSetting.Rows(iRows)("PARAMVALUE"))
                        End Select
                    Next
                    ' One timestamped name serves as the request file name, the name sent to the
                    ' service and the name stored on objComment.
                    strFilepath = "eAuthReq_" & Format(Now, "dd-MM-yyyy HH-mm-ss") & ".xml"
                    strFilename = strFilepath
                    objComment.eAuthFileName = strFilename
                    objAuthResponse = _OpConsultBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                    ' The authorization ID recorded below is whatever eAuthGeneratedID holds after
                    ' this call.
                    xmlCEED = _CEEDBLL.Generate_eAuthorization(Request("pt_no"), Request("VisitNo"), Request("DoCode"), ListCEED, objAuthResponse, hospitaldto, False, DisPositionflag, eAuthGeneratedID, strFilepath, "", Nothing, Nothing, "", False)
                    objAuthResponse.eAuthID = eAuthGeneratedID

                    Dim response() As Byte = Nothing
                    Dim FileByte As Byte()
                    ' ASCII encoding turns any non-ASCII character in the XML into "?" before
                    ' upload.
                    FileByte = System.Text.Encoding.ASCII.GetBytes(xmlCEED)
                    Dim eAuthWebService As New eAuthorization.ValidateTransactionsSoapClient("ValidateTransactionsSoap1", eAuthLink)

                    CEED_status = eAuthWebService.UploadTransaction(eAuthLoginName, eAuthLoginPwd, FileByte, strFilename, sxml, response)

                    strdirectory = Server.MapPath("..") & "\XML\"

                    '****Error File
                    If Not IsNothing(response) Then
                        IO.File.AppendAllText(strdirectory & "eAuthError" & Format(Now, "dd-MM-yyyy HH-mm-ss") & ".xml", System.Text.Encoding.ASCII.GetString(response))
                        Dim errorLines() As String = System.Text.Encoding.ASCII.GetString(response).Split(ControlChars.Cr)
                        subErrorDesc &= "<br/><div class=""ErrorInnerMsg EnableSelection"">"
                        For iErr As Integer = 1 To errorLines.Length - 1
                            If errorLines(iErr).Length > 0 Then

                                Dim ErrSplit() As String = errorLines(iErr).Split(","c)
                                If ErrSplit.Length >= 7 Then
                                    subErrorDesc = subErrorDesc & "<b>" & iErr & "</b>. " & ErrSplit(2) & " > " & ErrSplit(3) & " > " & ErrSplit(6) & "<br/>"
                                End If
                            End If
                        Next
                        subErrorDesc &= "</div>"
                    End If

                    ' The authorization ID is stored whether or not the service reported errors.
                    _InvestigationBLL.UpdateAuthorizationID(objAuthResponse, True)
                    If sxml <> "" Then
                        objGen.RunScript(Me, "$('#btnCeed').text('DHPO Response');", True)
                        _CEEDBLL.SaveCEEDLog(objComment, sxml & subErrorDesc)
                    End If
                End If
            End If

            ' Both grids are rebuilt from storage, so the page shows the saved state. LoadItems
            ' reports its own failures and does not stop this method.
            LoadItems(CType(Val(rbtnlType.SelectedValue), InvestigationDto.InvestigationType))
            LoadInvestigations()
            hdnChanged.Value = "0"

            ' And binds tighter than Or, so this reads as (EnableCeed or EnableWinsoft or (e-auth
            ' enabled and claimResponse)) and Res_Status "0". The response panel is opened only
            ' when rows remain.
            If (EnableCeed = "Y" Or EnableWinsoft = "Y" Or _objHospitalSetup.EnableEauth = "Y" And claimResponse) And Res_Status = "0" Then

                If grdItem.Rows.Count > 0 Then
                    btnCeed.Visible = True
                    RunScript("LoadResponse();", True)
                    RunScript("$('#divCeedResponse').show('2500');", True)
                    RunScript("$('#divOverlayCeedResponse').show('2500');", True)
                Else
                    objGen.RunScript(Me, "$('#btnCeed').css('display', 'none');", True)
                End If
            End If
            ' The draft flag is reset both on the server field and, through the script below, on
            ' the client.
            hdnDraft.Value = "N"
            RunScript("ShowSuccess();", False)
            If Request("SinglePage") = "Y" Then
                RunScript("CloseWindow();", False)
            End If
            RunScript("setDatePicker();", False)
            RunScript("setminimumDate();" & "$('#divPathologyExam').hide();$('#divOverlayAdvice').hide();$('#hdnDraft').val('N');", False)
            Return True
        Catch ex As Exception
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " & MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Investigation');", False)
            Return False
        Finally
            ' Runs on every exit, including each validation Return False, so the save button is
            ' always re-enabled.
            RunScript("$('#btSave').removeAttr('disabled');", False)
        End Try
    End Function

#End Region

End Class
