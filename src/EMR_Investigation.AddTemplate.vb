Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.HttpContext
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Reflection.MethodBase
Imports System.Web.Script.Serialization

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds the item grid with the chosen template's investigations added. It copies every
    ''' current grid row into dtRes, loads the template items for the selected type and the visit's
    ''' scheme, and appends each item that is not already an unbilled row. When the ICD mapping
    ''' check finds an unmapped item, it stores sender and e in Session, shows a confirm dialog and
    ''' stops without adding anything. btnAddTempMappedIcdPro_ServerClick later replays this call
    ''' with hdnICDProMapBool set True.
    ''' </summary>
    Protected Sub hidInserttemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hidInserttemplate.Click

        Try

            Dim dtmain As DataTable
            Dim dtSet As DataTable
            Dim dtRes As New DataTable()
            Dim dr As DataRow
            Dim invType As InvestigationDto.InvestigationType
            Dim intSetId As Integer = 0
            Dim schcode As String = ""
            Dim haveIns As Boolean = False
            Dim _sp As New GenFunction
            Dim _Invdl As New InvestigationBLL
            Dim visit As New VisitDto
            Dim dl As New VisitBLL
            Dim stSecondaryDescShow As String = "N"
            Dim dlSet As New SettingsBLL

            dtSet = New DataTable
            ' The doctor's secondary-description setting is copied to hdnShowDesc so the page can
            ' read it after the postback.
            stSecondaryDescShow = dlSet.GetDoctorSettings(Request("Docode")).ShowSecondaryDesc
            hdnShowDesc.Value = stSecondaryDescShow

            ' dtRes becomes grdItem's data source at the end, so it holds both the rows already on
            ' screen and the new template rows under one set of column names.
            dtRes.Columns.Add("PdCode")
            dtRes.Columns.Add("Description")
            dtRes.Columns.Add("CPT")
            dtRes.Columns.Add("Rate")


            ' Existing rows fill the tax columns from hidden fields; new template rows compute
            ' them from the template's tax and cess percentages further down.
            dtRes.Columns.Add("TaxAmount")
            dtRes.Columns.Add("TaxPer")
            dtRes.Columns.Add("CessPer")

            dtRes.Columns.Add("Qty")
            dtRes.Columns.Add("Tooth")
            dtRes.Columns.Add("Remarks")
            dtRes.Columns.Add("Scheme")
            dtRes.Columns.Add("ApprovalRequired")
            dtRes.Columns.Add("OutletCode")
            dtRes.Columns.Add("ApprovalStatus")
            dtRes.Columns.Add("Billed")
            dtRes.Columns.Add("Status")
            dtRes.Columns.Add("ItemSlno")
            dtRes.Columns.Add("IsFutureRequest")
            dtRes.Columns.Add("RequestedDate")
            dtRes.Columns.Add("PRSlno")
            dtRes.Columns.Add("FUTUREDATE")
            dtRes.Columns.Add("type")
            dtRes.Columns.Add("ReportType")
            dtRes.Columns.Add("OPC_APPReqRequest")
            dtRes.Columns.Add("ProcedurePriority")
            dtRes.Columns.Add("ORDER_DATE")
            dtRes.Columns.Add("PECODE")
            dtRes.Columns.Add("POCODE")
            dtRes.Columns.Add("OuCode")

            dtRes.Columns.Add("GIncSlNo")
            dtRes.Columns.Add("GPrSlNO")
            dtRes.Columns.Add("INS_SLNO")
            dtRes.Columns.Add("GPrcCode")
            dtRes.Columns.Add("GInstrns")
            dtRes.Columns.Add("GPecDesc")
            dtRes.Columns.Add("GDirection")
            dtRes.Columns.Add("GClinicalInfo")
            dtRes.Columns.Add("PO_SLNO")
            dtRes.Columns.Add("ToothNo")
            dtRes.Columns.Add("ToothSlno")
            dtRes.Columns.Add("DETCOORDS")
            dtRes.Columns.Add("Surface")
            dtRes.Columns.Add("DPocPdCode")
            dtRes.Columns.Add("ExcludeCreditLimit")

            dtRes.Columns.Add("Plain")
            dtRes.Columns.Add("IVContrast")
            dtRes.Columns.Add("RectalContrast")
            dtRes.Columns.Add("OralContrast")
            dtRes.Columns.Add("Mannitol")

            dtRes.Columns.Add("pgc_OrderChecklist")
            dtRes.Columns.Add("pgc_checklistmandat")
            dtRes.Columns.Add("testGroup")

            ' Each row now in the grid is read back from its controls so that values edited in the
            ' browser survive the rebind. Columns not filled here, such as OuCode, PECODE or the
            ' tooth and G-prefixed fields apart from GClinicalInfo, stay empty.
            For i As Integer = 0 To grdItem.Rows.Count - 1
                dr = dtRes.NewRow
                dr("PdCode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("Description") = CType(grdItem.Rows(i).FindControl("divItem"), System.Web.UI.HtmlControls.HtmlGenericControl).InnerText
                dr("Qty") = CType(grdItem.Rows(i).FindControl("txtQty"), System.Web.UI.HtmlControls.HtmlInputText).Value
                dr("Tooth") = CType(grdItem.Rows(i).FindControl("txtTooth"), System.Web.UI.HtmlControls.HtmlInputText).Value
                dr("Remarks") = CType(grdItem.Rows(i).FindControl("txtRemarks"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                dr("Scheme") = CType(grdItem.Rows(i).FindControl("txtScheme"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("ApprovalRequired") = CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("OutletCode") = CType(grdItem.Rows(i).FindControl("txtOutletCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("CPT") = CType(grdItem.Rows(i).FindControl("hidCPT"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("Rate") = CType(grdItem.Rows(i).FindControl("txtRate"), System.Web.UI.HtmlControls.HtmlInputText).Value
                ' Val turns a blank or non-numeric hidden value into 0, so a row with no tax data
                ' carries zero instead of failing.
                dr("TaxAmount") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedTaxAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                dr("TaxPer") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedTaxPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                dr("CessPer") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedCessPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                dr("ApprovalStatus") = CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("Billed") = CType(grdItem.Rows(i).FindControl("txtBilledStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("ItemSlno") = Val(CType(grdItem.Rows(i).FindControl("txtItemSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)

                dr("PRSlno") = Val(CType(grdItem.Rows(i).FindControl("hdnPrSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                dr("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), System.Web.UI.HtmlControls.HtmlInputText).Value
                dr("type") = CType(grdItem.Rows(i).FindControl("hdnProcType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("ReportType") = CType(grdItem.Rows(i).FindControl("hdnReportType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("OPC_APPReqRequest") = "N"

                ' A row counts as a future request only when its future-date input is not hidden
                ' by an inline display:none style. The requested date is kept only in that case
                ' and only when its hidden field is non-empty.
                If CType(grdItem.Rows(i).FindControl("txtfuturedate"), System.Web.UI.HtmlControls.HtmlInputText).Attributes("style").Contains("display:none") Then
                    dr("IsFutureRequest") = "false"
                    dr("RequestedDate") = ""
                Else
                    dr("IsFutureRequest") = "true"
                    If CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value <> "" Then
                        dr("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    Else
                        dr("RequestedDate") = ""
                    End If
                End If
                If CType(grdItem.Rows(i).FindControl("hdnOrderDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value <> "" Then
                    dr("ORDER_DATE") = CType(grdItem.Rows(i).FindControl("hdnOrderDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                Else
                    dr("ORDER_DATE") = ""
                End If
                ' After the loop, intSetId holds the ItemSlno of the last grid row, and new
                ' template rows are numbered on from it. If the last row is 4, three added items
                ' get 5, 6 and 7.
                intSetId = CType(Val(dr("ItemSlno")), Integer)


                dr("GClinicalInfo") = ""
                dr("Plain") = CType(grdItem.Rows(i).FindControl("hdnPlain"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("IVContrast") = CType(grdItem.Rows(i).FindControl("hdnIVContrast"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("RectalContrast") = CType(grdItem.Rows(i).FindControl("hdnRectalContrast"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("OralContrast") = CType(grdItem.Rows(i).FindControl("hdnOralContrast"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("Mannitol") = CType(grdItem.Rows(i).FindControl("txtMannitol"), System.Web.UI.HtmlControls.HtmlTextArea).Value
                dr("pgc_OrderChecklist") = CType(grdItem.Rows(i).FindControl("hdnChecklist"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("pgc_checklistmandat") = CType(grdItem.Rows(i).FindControl("hdnChecklistmandat"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                dr("testGroup") = CType(grdItem.Rows(i).FindControl("hdntestGroup"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                dtRes.Rows.Add(dr)

            Next

            ' A non-empty InsuranceNo marks the patient as insured. This later turns the Scheme
            ' flag of covered items into "I" instead of "Y".
            visit = dl.GetVisit(Request("VisitNo"), Request("Pt_no"), Request("DoCode"), "")
            If visit.InsuranceNo.Length > 0 Then
                haveIns = True
            Else
                haveIns = False
            End If

            ' Radio values 0 to 4 pick the investigation type. Any other selection falls back to
            ' the numeric Type query parameter.
            If rbtnlType.SelectedValue = 0 Then
                invType = InvestigationDto.InvestigationType.Pathology
            ElseIf rbtnlType.SelectedValue = 1 Then
                invType = InvestigationDto.InvestigationType.Radiology
            ElseIf rbtnlType.SelectedValue = 2 Then
                invType = InvestigationDto.InvestigationType.ECG
            ElseIf rbtnlType.SelectedValue = 3 Then
                invType = InvestigationDto.InvestigationType.Procedure
            ElseIf rbtnlType.SelectedValue = 4 Then
                invType = InvestigationDto.InvestigationType.EMG
            Else
                invType = CType(Val(Request("Type")), InvestigationDto.InvestigationType)
            End If


            schcode = visit.SchemeCode.Trim

            ' Template items are fetched for the type, the doctor, the visit's trimmed scheme code
            ' and the template code held in hidPdCode.
            dtmain = _Invdl.GetTemplateItems(invType, Request("DoCode"), schcode, hidPdCode.Value.Trim)

            ' The ICD check runs only when mapping is on (hdnSetICDMapping is "Y") and the user
            ' has not yet confirmed (hdnICDProMapBool is False). In every other case the flag is
            ' reset to False, so a confirmed replay clears it and the next template add is checked
            ' again.
            If hdnSetICDMapping.Value = "Y" And Not CBool(hdnICDProMapBool.Value) Then
                Dim opdto As New OpConsultDto
                Dim opDL As New OpConsultBLL
                Dim DiagDl As New DiagnosisBLL
                Dim dtDiag As New DataTable
                Dim lstICD As New List(Of String)
                ' The current consultation's OpnKey picks this visit's diagnoses out of the
                ' patient's diagnosis list, ordered by ICD_LEVEL, and their ICD codes are
                ' collected for the mapping calls.
                opdto = opDL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                dtDiag = DiagDl.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), "")
                If dtDiag.Select("OPN_KEY=" & opdto.OpnKey, "ICD_LEVEL asc").Count > 0 Then
                    For Each drDiag As DataRow In dtDiag.Select("OPN_KEY=" & opdto.OpnKey, "ICD_LEVEL asc")
                        lstICD.Add(drDiag("ICD_CODE"))
                    Next
                    If dtmain.Rows.Count > 0 Then
                        ' The per-item checks run only when this first call, made with an empty
                        ' code and True, returns True.
                        If DiagDl.CheckIfProcMappedToICD(lstICD, "", True) Then
                            For Each drItem As DataRow In dtmain.Rows
                                ' The first unmapped item stops the whole add. Sender and e are
                                ' kept in Session for the confirm button to replay, the dialog
                                ' text is set both server-side and by script, and no template item
                                ' is added on this postback.
                                If Not (DiagDl.CheckIfProcMappedToICD(lstICD, drItem("PDCode").ToString.Trim, False)) Then
                                    Session("TempAddSender") = sender
                                    Session("TempAddEvent") = e
                                    pTemplateUnmappedICDProMsg.InnerHtml = "One or more investigations set for the template are not mapped to patient's ICD's. Do you want to add this template?"
                                    _sp.RunScript(Me, "$('#pTemplateUnmappedICDProMsg').html('One or more investigations set for the template are not mapped to patients ICDs. Do you want to add this template?');", False)
                                    _sp.RunScript(Me, "DisplayUnmappedTemplatedICDProcAlert();", False)
                                    Exit Sub
                                End If
                            Next
                        End If

                    End If
                End If
            Else
                hdnICDProMapBool.Value = False
            End If



            ' When the template returns no items, the grid is left untouched and control goes
            ' straight to the reset steps below. Otherwise four columns are added to hold the
            ' rate, approval and scheme values worked out for each item before they are copied
            ' into its new grid row.
            If dtmain IsNot Nothing AndAlso dtmain.Rows.Count > 0 Then
                dtmain.Columns.Add(New DataColumn("SchemeCode"))
                dtmain.Columns.Add(New DataColumn("ApprovalRequired"))
                dtmain.Columns.Add(New DataColumn("Scheme"))
                dtmain.Columns.Add(New DataColumn("Rate"))
                Dim dblTotalTaxAmount As Double = 0
                Dim dblcessPercnt As Double = 0
                Dim dblProdRate As Double = 0
                ' The loop starts at hidIndex rather than 0. hidIndex is set back to 0 further
                ' down only when the add finishes without a duplicate warning.
                For i As Integer = CType(hidIndex.Value, Integer) To dtmain.Rows.Count - 1

                    ' An item is skipped when dtRes already has an unbilled row with the same
                    ' PDCode; a billed row does not block it. Because new rows go into dtRes as
                    ' they are added, a code listed twice in the template is added only once.
                    ' Skipped descriptions collect in hidValidationMessage.
                    If dtRes.Select("PDCode='" & dtmain.Rows(i)("PDCode") & "' and Billed='N' ").Count = 0 Then
                        Dim drMain As DataRow

                        drMain = dtmain.Rows(i)

                        ' With a scheme, the rate is OPrate when it is not null and ProcRate
                        ' otherwise, and ApprovalRequired comes from OPApproved, defaulting to
                        ' "N".
                        If schcode.Length > 0 Then
                            If Not IsDBNull(drMain("OPrate")) Then
                                dblProdRate = drMain("OPrate")
                            Else
                                dblProdRate = drMain("ProcRate")
                            End If

                            drMain("Rate") = dblProdRate
                            If Not IsDBNull(drMain("OPApproved")) Then
                                drMain("ApprovalRequired") = drMain("OPApproved")
                            Else
                                drMain("ApprovalRequired") = "N"
                            End If
                            ' A non-null OPSchemeCovered gives "I" for an insured patient and "Y"
                            ' otherwise; an uncovered item gets "N" either way.
                            If haveIns Then
                                If Not IsDBNull(drMain("OPSchemeCovered")) Then
                                    drMain("Scheme") = "I"
                                Else
                                    drMain("Scheme") = "N"
                                End If
                            Else
                                If Not IsDBNull(drMain("OPSchemeCovered")) Then
                                    drMain("Scheme") = "Y"
                                Else
                                    drMain("Scheme") = "N"
                                End If
                            End If
                            drMain("SchemeCode") = schcode


                        Else
                            ' Without a scheme code, the plain ProcRate applies, no approval is
                            ' required and the scheme fields are "N" and empty.
                            dblProdRate = drMain("ProcRate")
                            drMain("Rate") = dblProdRate
                            drMain("ApprovalRequired") = "N"
                            drMain("Scheme") = "N"
                            drMain("SchemeCode") = ""
                        End If

                        dr = dtRes.NewRow
                        dr("PdCode") = dtmain.Rows(i)("PDCode")
                        dr("Description") = dtmain.Rows(i)("Description")
                        dr("Qty") = dtmain.Rows(i)("CON_QTY")
                        dr("Tooth") = ""
                        dr("Remarks") = ""
                        dr("CPT") = dtmain.Rows(i)("CPT")
                        dr("Scheme") = dtmain.Rows(i)("Scheme")
                        dr("ApprovalRequired") = dtmain.Rows(i)("ApprovalRequired")
                        dr("OutletCode") = dtmain.Rows(i)("OutletCode")
                        dr("ApprovalStatus") = ""
                        dr("Billed") = "N"
                        dr("Status") = "New"
                        ' Serial numbers continue from the last one: intSetId advances to each new
                        ' row's ItemSlno.
                        dr("ItemSlno") = intSetId + 1
                        intSetId = dr("ItemSlno")
                        dr("Rate") = drMain("Rate")

                        ' Tax and cess are both percentages of the rate, and their sum is stored
                        ' as TaxAmount. With a rate of 500, TXN_SALPER 18 and TXN_CESSPER 1, this
                        ' gives 90 + 5 = 95.
                        dblTotalTaxAmount = (drMain("Rate") * drMain("TXN_SALPER")) / 100

                        dblcessPercnt = (drMain("Rate") * drMain("TXN_CESSPER")) / 100

                        dr("TaxAmount") = dblTotalTaxAmount + dblcessPercnt
                        dr("TaxPer") = drMain("TXN_SALPER")
                        dr("CessPer") = drMain("TXN_CESSPER")

                        dr("Scheme") = drMain("Scheme")
                        dr("ApprovalRequired") = drMain("ApprovalRequired")
                        dr("TYPE") = dtmain.Rows(i)("Type")

                        dr("FUTUREDATE") = ""
                        dr("IsFutureRequest") = "false"
                        dr("RequestedDate") = ""
                        dr("ORDER_DATE") = ""
                        dr("OPC_APPReqRequest") = "N"
                        dr("PRslno") = ""
                        If Not IsDBNull(drMain("reporttype")) Then
                            dr("REPORTTYPE") = drMain("reporttype")
                        Else
                            dr("REPORTTYPE") = ""
                        End If

                        dr("GClinicalInfo") = ""
                        dr("Plain") = ""
                        dr("IVContrast") = ""
                        dr("RectalContrast") = ""
                        dr("OralContrast") = ""
                        dr("Mannitol") = ""
                        ' The checklist values come from the template, while testGroup is always
                        ' "N" for template-added rows.
                        dr("pgc_OrderChecklist") = dtmain.Rows(i)("pgc_OrderChecklist")
                        dr("pgc_checklistmandat") = dtmain.Rows(i)("pgc_checklistmandat")
                        dr("testGroup") = "N"

                        dtRes.Rows.Add(dr)
                        dtRes.AcceptChanges()

                        hidDurationcheck.Value = "0"
                        hidResultEntry.Value = "0"


                    Else
                        ' Several skipped descriptions are joined with " , " into a single
                        ' warning.
                        If hidValidationMessage.Value <> "" Then
                            hidValidationMessage.Value = hidValidationMessage.Value + " , " + dtmain.Rows(i)("DESCRIPTION").ToString
                        Else
                            hidValidationMessage.Value = dtmain.Rows(i)("DESCRIPTION").ToString
                        End If

                    End If

                Next
                ' The billed, unbilled and scheme amount fields are shown as zero, formatted to
                ' _decimalCount decimal places, and then the grid is rebound to dtRes.
                lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                grdItem.DataSource = dtRes
                grdItem.DataBind()
                ' If any item was skipped, the warning is shown and the method returns here.
                ' hidIndex, hidResultEntry and hidDurationcheck are then not reset, and the credit
                ' check, count and focus steps do not run on this postback.
                If hidValidationMessage.Value <> "" Then
                    _sp.RunScript(Me, "ShowError('Warning','" + System.Web.HttpUtility.JavaScriptStringEncode(hidValidationMessage.Value) + " already requested ');", True)
                    Exit Sub
                End If
            End If

            ' After an add that raised no warning, or when the template returned no items, the
            ' hidden counters are reset and CheckCreditLimit refreshes the credit warning.
            hidResultEntry.Value = 0
            hidIndex.Value = 0

            hidDurationcheck.Value = 0
            CheckCreditLimit()
            RunScript(" $('#divDictIndicator').hide();", False)


            Dim proc As String
            Dim dtview As DataTable
            ' The count in lblProCount leaves out rows whose Status is "Removed". Select is
            ' counted first because CopyToDataTable throws when given no rows. If dtRes has no
            ' rows, the label is left unchanged.
            If dtRes.Rows.Count > 0 Then
                If dtRes.Select("Status <>'Removed'").Count > 0 Then
                    dtview = dtRes.Select("Status <>'Removed'").CopyToDataTable
                    If dtview.Rows.Count > 0 Then
                        proc = dtview.Rows.Count
                    Else
                        proc = "0"
                    End If

                    RunScript("$('#lblProCount').text('" & proc & "');", False)

                Else
                    proc = "0"
                    RunScript("$('#lblProCount').text('" & proc & "');", False)
                End If
            End If
            Dim dblType As Double

            ' Focus follows the Type query parameter, not the radio selection. For pathology and
            ' radiology the last row's remarks box gets focus; for any other type its quantity box
            ' is focused and its text selected.
            dblType = (Val(Request("Type")))


            If grdItem.Rows.Count > 0 Then
                If dblType = InvestigationDto.InvestigationType.Pathology OrElse dblType = InvestigationDto.InvestigationType.Radiology Then
                    grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtRemarks").Focus()
                Else
                    grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtQty").Focus()
                    RunScript("$('#" & grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtQty").ClientID & "').select();", False)
                End If
            End If


            ' setDatePicker is queued after the rebind, so it acts on the rows the grid now
            ' renders.
            RunScript("setDatePicker();", True)
        Catch ex As Exception
            ' Any failure is logged with the method name and raw URL, and the user sees only a
            ' generic error.
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " + GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add Template.');", False)
        End Try

    End Sub

    ''' <summary>
    ''' Clears hdnChanged and reloads the selectable items for the numeric value of the chosen radio
    ''' type.
    ''' </summary>
    Protected Sub Loadtype(ByVal sender As Object, ByVal e As EventArgs)
        hdnChanged.Value = "0"
        LoadItems(CType(Val(rbtnlType.SelectedValue), InvestigationDto.InvestigationType))
    End Sub

    ''' <summary>
    ''' Toggling the scheme-only box reloads the items for the current radio type.
    ''' </summary>
    Protected Sub chkSchemeOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSchemeOnly.CheckedChanged
        LoadItems(CType(Val(rbtnlType.SelectedValue), InvestigationDto.InvestigationType))
    End Sub

    ''' <summary>
    ''' Confirm handler for the single-item ICD dialog. It takes the grid sender and
    ''' GridViewCommandEventArgs saved in Session under GridSelSender and GridSelEventArg, sets
    ''' hdnICDProMapBool True, replays grdItemSelection_RowCommand with them and refreshes
    ''' UpdatePanel2. Exceptions are only logged.
    ''' </summary>
    Protected Sub btnAddUnmappedICDProc_ServerClick(sender As Object, e As EventArgs) Handles btnAddUnmappedICDProc.ServerClick
        Try
            Dim gvc As GridViewCommandEventArgs
            Dim gvSender As Object = Session("GridSelSender")
            gvc = Session("GridSelEventArg")
            hdnICDProMapBool.Value = True
            grdItemSelection_RowCommand(gvSender, gvc)
            UpdatePanel2.Update()

        Catch ex As Exception
            Me._genFun.AddToLogFile("Method : " + GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Confirm handler for the template dialog. It replays hidInserttemplate_Click with the sender
    ''' and EventArgs that method stored in Session, after setting hdnICDProMapBool True so the ICD
    ''' check is skipped on the replay. The replay's own else branch then resets the flag to False.
    ''' </summary>
    Protected Sub btnAddTempMappedIcdPro_ServerClick(sender As Object, e As EventArgs) Handles btnAddTempMappedIcdPro.ServerClick
        Try
            Dim gvc As EventArgs
            Dim gvSender As Object = Session("TempAddSender")
            gvc = Session("TempAddEvent")
            hdnICDProMapBool.Value = True
            hidInserttemplate_Click(gvSender, gvc)
            UpdatePanel2.Update()

        Catch ex As Exception
            Me._genFun.AddToLogFile("Method : " + GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
