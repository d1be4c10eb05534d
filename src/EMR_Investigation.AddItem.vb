' Adds a procedure picked in the selection grid to the investigation order grid, rebuilding the
' whole order list on each add. Every existing grdItem row is read back into a fresh DataTable
' with its billing state refreshed. The new row is appended with a computed serial number and
' possible future date, and the table is rebound to the grid. Before binding, up to three checks
' can stop the request and open a client dialog: no mapping to the current diagnoses, a repeat
' within the test period, or an earlier order of the same procedure. The hidden fields
' hdnICDProMapBool, hdntimeperiod and hdnprocdate carry the user's answer into a later postback,
' and HtmlText encodes database values placed in those dialogs.
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Globalization

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles every RowCommand of grdItemSelection, but only AddItem does work; for other commands
    ''' dtDataNew stays empty, so only the indicator and date picker scripts at the end run. The
    ''' procedure code arrives in e.CommandArgument and is matched against each grdItem row's
    ''' txtPdCode. Any Exit Sub inside AddItem leaves grdItem without the new row and skips the
    ''' closing scripts, so the page shows only the dialog that was queued.
    ''' </summary>
    Protected Sub grdItemSelection_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdItemSelection.RowCommand
        Try
            Dim dtDataNew As New DataTable
            Dim dtDataGrid As New DataTable
            Dim clsGenFun As New GenFunction
            Dim drNew As DataRow
            Dim blnConsult As Boolean = False
            Dim blnTempConsult As Boolean = True
            Dim intCnt As Integer = 0
            Dim dtConDate As Date
            Dim intSelSlno As Integer = 0
            Dim intSelSlnoType As Integer = 0
            Dim msg As String = ""
            Select Case e.CommandName.ToString
                Case "AddItem"
                    ' The button sits in a grid cell, so its parent is the cell and the cell's
                    ' parent is the row; moving the button into another container would make this
                    ' cast fail and send control to the catch block.
                    Dim grdSelectRow As GridViewRow = CType(CType(e.CommandSource, Control).Parent.Parent, GridViewRow)
                    ' Template entries are handed to hidInserttemplate_Click with the code placed
                    ' in hidPdCode; none of the checks, rebinding or count update below run for
                    ' them.
                    If CType(grdSelectRow.FindControl("hdnTemplate"), HtmlInputHidden).Value = "Y" Then
                        hidPdCode.Value = CType(grdSelectRow.FindControl("hdnPdCode"), HtmlInputHidden).Value
                        hidInserttemplate_Click(sender, e)
                        Exit Sub
                    End If
                    Dim blnShowProcViaICD As Boolean = False
                    Dim ObjSettingsBLL As New SettingsBLL()
                    Dim ObjInvsBll As New InvestigationBLL
                    Dim ObjDocSet As New DoctorSettingsDto()
                    ' Doctor settings are read once per add and reused below: ShowProcViaICD gates
                    ' the diagnosis mapping check and PrevInvgstAlert gates the earlier-order
                    ' prompt.
                    ObjDocSet = ObjSettingsBLL.GetDoctorSettings(Session("DoCode"))
                    blnShowProcViaICD = ObjDocSet.ShowProcViaICD

                    ' The mapping check runs only when the setting is on, hdnICDProMapBool reads
                    ' false and hdnprocdate is empty, so a request already carrying an
                    ' earlier-order answer skips it.
                    If blnShowProcViaICD = True And hdnICDProMapBool.Value = False And hdnprocdate.Value = "" Then
                        Dim dtDiagfn As New DataTable
                        Dim objOPCDto As New OpConsultDto
                        Dim objOPDFNBll As New OpConsultBLL
                        Dim ObjManageDiagBll As New DiagnosisBLL()
                        Dim strSelICDCode As New List(Of String)
                        objOPCDto = objOPDFNBll.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                        dtDiagfn = ObjManageDiagBll.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), "")

                        ' Only diagnoses recorded against the current consultation's OpnKey are
                        ' used, ordered by ICD_LEVEL; when there are none the procedure is added
                        ' without a mapping check.
                        If dtDiagfn.Select("OPN_KEY=" & objOPCDto.OpnKey, "ICD_LEVEL asc").Count > 0 Then
                            Dim curICDColln() As DataRow = dtDiagfn.Select("OPN_KEY=" & objOPCDto.OpnKey, "ICD_LEVEL asc")

                            For Each row As DataRow In curICDColln
                                strSelICDCode.Add(row("ICD_CODE"))
                            Next

                            ' The first call, with the flag set and no procedure code, decides
                            ' whether the per-procedure test is made at all; only when it returns
                            ' True is the selected code tested against the collected ICD codes.
                            If ObjManageDiagBll.CheckIfProcMappedToICD(strSelICDCode, "", True) = True Then
                                Dim IsMapped As Boolean = ObjManageDiagBll.CheckIfProcMappedToICD(strSelICDCode, e.CommandArgument.ToString().Trim(), False)

                                If IsMapped = False Then
                                    ' Sender and event args are kept in session state so they stay
                                    ' available to a later request after the user answers; the add
                                    ' stops here and grdItem is left unchanged.
                                    Session("GridSelSender") = sender
                                    Session("GridSelEventArg") = e
                                    pICDMapAlertMessage.InnerText = "The selected procedure is not mapped to patient's current diagnosed ICD's. Do you want to add the procedure?"
                                    ' The script text leaves out the apostrophes of the
                                    ' server-side message because it sits inside a single-quoted
                                    ' JavaScript literal; both texts need changing together.
                                    clsGenFun.RunScript(Me, "$('#pICDMapAlertMessage').html('The selected procedure is not mapped to patients current diagnosed ICDs. Do you want to add the procedure?');", False)
                                    clsGenFun.RunScript(Me, "DisplayUnmappedICDProcAlert();", False)
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If
                    ' Resetting the flag after the check means an answer given for one procedure
                    ' does not carry over, so the next add is checked again.
                    hdnICDProMapBool.Value = False


                    ' These columns are the only fields the rebound grid receives, so a field
                    ' added to the grid row needs a column here, a copy in the loop below and a
                    ' value for the new row.
                    dtDataNew.Columns.Add("PdCode")
                    dtDataNew.Columns.Add("Description")
                    dtDataNew.Columns.Add("CPT")
                    dtDataNew.Columns.Add("Rate")
                    dtDataNew.Columns.Add("TaxAmount")
                    dtDataNew.Columns.Add("TaxPer")
                    dtDataNew.Columns.Add("CessPer")
                    dtDataNew.Columns.Add("Qty")
                    dtDataNew.Columns.Add("Tooth")
                    dtDataNew.Columns.Add("Remarks")
                    dtDataNew.Columns.Add("Scheme")
                    dtDataNew.Columns.Add("ApprovalRequired")
                    dtDataNew.Columns.Add("OutletCode")
                    dtDataNew.Columns.Add("ApprovalStatus")
                    dtDataNew.Columns.Add("Billed")
                    dtDataNew.Columns.Add("Status")
                    dtDataNew.Columns.Add("ItemSlno")
                    dtDataNew.Columns.Add("FUTUREDATE")
                    dtDataNew.Columns.Add("IsFutureRequest")
                    dtDataNew.Columns.Add("RequestedDate")
                    dtDataNew.Columns.Add("PRSlno")
                    dtDataNew.Columns.Add("Type")
                    dtDataNew.Columns.Add("ReportType")
                    dtDataNew.Columns.Add("OPC_APPReqRequest")
                    ' Future is the only typed column; holding real dates lets the IS NULL filters
                    ' and MAX(Future) below work on dates rather than dd/MM/yyyy text.
                    dtDataNew.Columns.Add("Future", GetType(Date))
                    dtDataNew.Columns.Add("ProcedurePriority")
                    dtDataNew.Columns.Add("ORDER_DATE")
                    dtDataNew.Columns.Add("PECODE")
                    dtDataNew.Columns.Add("POCODE")
                    dtDataNew.Columns.Add("OuCode")
                    dtDataNew.Columns.Add("GIncSlNo")
                    dtDataNew.Columns.Add("GPrSlNO")
                    dtDataNew.Columns.Add("INS_SLNO")
                    dtDataNew.Columns.Add("GPrcCode")
                    dtDataNew.Columns.Add("GInstrns")
                    dtDataNew.Columns.Add("GPecDesc")
                    dtDataNew.Columns.Add("GDirection")
                    dtDataNew.Columns.Add("GClinicalInfo")
                    dtDataNew.Columns.Add("PO_SLNO")
                    dtDataNew.Columns.Add("ToothNo")
                    dtDataNew.Columns.Add("ToothSlno")
                    dtDataNew.Columns.Add("DETCOORDS")
                    dtDataNew.Columns.Add("Surface")
                    dtDataNew.Columns.Add("DPocPdCode")
                    dtDataNew.Columns.Add("ExcludeCreditLimit")

                    dtDataNew.Columns.Add("Plain")
                    dtDataNew.Columns.Add("IVContrast")
                    dtDataNew.Columns.Add("RectalContrast")
                    dtDataNew.Columns.Add("OralContrast")
                    dtDataNew.Columns.Add("Mannitol")
                    dtDataNew.Columns.Add("pgc_OrderChecklist")
                    dtDataNew.Columns.Add("pgc_checklistmandat")
                    dtDataNew.Columns.Add("testGroup")
                    Dim imgApproval As HtmlControls.HtmlImage
                    Dim imgBill As HtmlControls.HtmlImage
                    ' Every existing row is copied in grid order, so the rebound grid keeps the
                    ' same rows in the same order with the new one appended last.
                    For i As Integer = 0 To grdItem.Rows.Count - 1
                        ' CheckItemBilling is called once per existing row on every add, using the
                        ' row's code, PR serial and item serial; a result of Y, S or R sets the
                        ' billed, sent or rejected icon and locks the row's inputs.
                        msg = ObjInvsBll.CheckItemBilling(CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value, Request("DoCode").Trim(), Request("pt_no").Trim(), Request("visitno").ToString().Trim(), "", CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlInputHidden).Value, CInt(Val(CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlInputHidden).Value)))

                        If msg = "Y" Or msg = "R" Or msg = "S" Then
                            Select Case msg
                                Case "Y"
                                    imgBill = CType(grdItem.Rows(i).FindControl("imgBillStatus"), HtmlControls.HtmlImage)
                                    imgBill.Visible = True
                                    imgBill.Src = "../img/Billed.png"
                                    imgBill.Attributes("title") = "Billed"
                                Case "S"
                                    imgApproval = CType(grdItem.Rows(i).FindControl("imgApproval"), HtmlControls.HtmlImage)
                                    imgApproval.Visible = True
                                    imgApproval.Src = "../img/sent.png"
                                    imgApproval.Attributes("title") = "Approval Request Sent"
                                    imgApproval.Attributes("width") = "19"
                                    imgApproval.Attributes("height") = "19"
                                Case "R"
                                    imgApproval = CType(grdItem.Rows(i).FindControl("imgApproval"), HtmlControls.HtmlImage)
                                    imgApproval.Visible = True
                                    imgApproval.Src = "../img/Rejected.png"
                                    imgApproval.Attributes("title") = "Rejected"
                            End Select
                            ' Marking the row billed here, before the test and copy below, makes
                            ' sent and rejected rows count as billed too: they are left out of
                            ' intCnt and copied with Billed = Y.
                            CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y"
                            CType(grdItem.Rows(i).FindControl("txtQty"), HtmlInputText).Disabled = True
                            CType(grdItem.Rows(i).FindControl("txtTooth"), HtmlInputText).Disabled = True
                            CType(grdItem.Rows(i).FindControl("txtRate"), HtmlInputText).Disabled = True
                            CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                            CType(grdItem.Rows(i).FindControl("btnfuturereq"), ImageButton).Enabled = False
                            CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                            CType(grdItem.Rows(i).FindControl("btnRemove"), ImageButton).Visible = False
                            CType(grdItem.Rows(i).FindControl("chkAppReq"), HtmlInputCheckBox).Disabled = True
                            CType(grdItem.Rows(i).FindControl("cmbPriority"), DropDownList).Enabled = False
                        End If

                        ' intCnt counts existing rows of the same code that are still open: not
                        ' removed, not billed, and with no Approved, Rejected or Sent status.
                        ' Example: one billed row and one new row of the code give intCnt = 1.
                        If CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value = e.CommandArgument Then
                            Dim blnApprovalSent As Boolean = IIf(CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Approved" Or CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Rejected" Or CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value = "Sent", True, False)

                            If Not (CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value = "Removed") And Not (CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y") And Not (blnApprovalSent) Then
                                blnConsult = True

                                intCnt += 1
                                intSelSlnoType += 1
                            End If

                        End If

                        drNew = dtDataNew.NewRow()
                        drNew("PdCode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlInputHidden).Value
                        drNew("Description") = CType(grdItem.Rows(i).FindControl("divItem"), HtmlGenericControl).InnerText
                        drNew("Qty") = CType(grdItem.Rows(i).FindControl("txtQty"), HtmlInputText).Value
                        drNew("Tooth") = CType(grdItem.Rows(i).FindControl("txtTooth"), HtmlInputText).Value
                        drNew("Remarks") = CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlTextArea).Value
                        drNew("Scheme") = CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlInputHidden).Value
                        drNew("ApprovalRequired") = CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                        drNew("OutletCode") = CType(grdItem.Rows(i).FindControl("txtOutletCode"), HtmlInputHidden).Value
                        drNew("CPT") = CType(grdItem.Rows(i).FindControl("hidCPT"), HtmlInputHidden).Value
                        drNew("Rate") = Val(CType(grdItem.Rows(i).FindControl("lblRate"), HtmlGenericControl).InnerText.Replace(",", ""))
                        drNew("TaxAmount") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedTaxAmount"), HtmlInputHidden).Value)
                        drNew("TaxPer") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedTaxPer"), HtmlInputHidden).Value)
                        drNew("CessPer") = Val(CType(grdItem.Rows(i).FindControl("hdnSelectedCessPer"), HtmlInputHidden).Value)
                        drNew("ApprovalStatus") = CType(grdItem.Rows(i).FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                        drNew("Billed") = CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlInputHidden).Value
                        drNew("Status") = CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlInputHidden).Value
                        drNew("ItemSlno") = Val(CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlInputHidden).Value)
                        drNew("FUTUREDATE") = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlInputText).Value
                        ' A row with no typed future date is an ordinary request. A row with a
                        ' date is flagged as a future request, and its Future cell is filled only
                        ' when dtConDate holds a date after parsing; a DBNull Future counts as
                        ' undated in the filters below.
                        If drNew("FUTUREDATE") = "" Then
                            drNew("IsFutureRequest") = "false"
                            drNew("RequestedDate") = ""

                        Else
                            drNew("IsFutureRequest") = "true"
                            clsGenFun.ConvertToDate(drNew("FUTUREDATE"), dtConDate, "dd/MM/yyyy")
                            If Not dtConDate = Nothing Then
                                drNew("Future") = dtConDate
                            End If
                            If Not CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value = "" Then
                                drNew("RequestedDate") = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlInputHidden).Value
                            Else
                                drNew("RequestedDate") = ""
                            End If
                        End If
                        ' Requested and order dates are carried as the text the hidden fields
                        ' hold; only FUTUREDATE is also parsed into Future.
                        If Not CType(grdItem.Rows(i).FindControl("hdnOrderDate"), HtmlInputHidden).Value = "" Then
                            drNew("ORDER_DATE") = CType(grdItem.Rows(i).FindControl("hdnOrderDate"), HtmlInputHidden).Value
                        Else
                            drNew("ORDER_DATE") = ""
                        End If

                        If drNew("IsFutureRequest") = "true" And Not dtConDate = Nothing Then
                            blnTempConsult = True
                        Else
                            If blnConsult = True Then
                                blnTempConsult = False
                            End If
                        End If
                        drNew("PRslno") = CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlInputHidden).Value
                        drNew("Type") = CType(grdItem.Rows(i).FindControl("hdnProcType"), HtmlInputHidden).Value
                        ' Replaces the listed rate read above, so the rate typed in the row is
                        ' what the rebound grid shows.
                        drNew("Rate") = CType(grdItem.Rows(i).FindControl("txtRate"), HtmlInputText).Value
                        drNew("ReportType") = CType(grdItem.Rows(i).FindControl("hdnReportType"), HtmlInputHidden).Value
                        drNew("OPC_APPReqRequest") = CType(grdItem.Rows(i).FindControl("hdnApprReqRequest"), HtmlInputHidden).Value

                        ' Overwritten on every row, so after the loop it holds the last row's
                        ' ItemSlno; an empty grid leaves it 0.
                        intSelSlno = Val(drNew("ItemSlno"))
                        drNew("ProcedurePriority") = CType(grdItem.Rows(i).FindControl("cmbPriority"), DropDownList).SelectedValue

                        drNew("PECODE") = CType(grdItem.Rows(i).FindControl("hdnPECODE"), HtmlInputHidden).Value
                        drNew("POCODE") = CType(grdItem.Rows(i).FindControl("hdnPOCODE"), HtmlInputHidden).Value
                        drNew("OuCode") = CType(grdItem.Rows(i).FindControl("hdnOUCODE"), HtmlInputHidden).Value
                        drNew("GIncSlNo") = CType(grdItem.Rows(i).FindControl("hdnGincslno"), HtmlInputHidden).Value
                        drNew("GPrSlNO") = CType(grdItem.Rows(i).FindControl("hdnGprslno"), HtmlInputHidden).Value
                        drNew("INS_SLNO") = CType(grdItem.Rows(i).FindControl("hdnGInsSlno"), HtmlInputHidden).Value
                        drNew("GPrcCode") = CType(grdItem.Rows(i).FindControl("hdnGPRCCode"), HtmlInputHidden).Value
                        drNew("GInstrns") = CType(grdItem.Rows(i).FindControl("hdnGInstrns"), HtmlInputHidden).Value
                        drNew("GPecDesc") = CType(grdItem.Rows(i).FindControl("hdnGPecDesc"), HtmlInputHidden).Value
                        drNew("GDirection") = CType(grdItem.Rows(i).FindControl("hdnGDirection"), HtmlInputHidden).Value
                        drNew("GClinicalInfo") = CType(grdItem.Rows(i).FindControl("hdnGClinicalInfo"), HtmlInputHidden).Value
                        drNew("PO_SLNO") = CType(grdItem.Rows(i).FindControl("hdnDPoSlno"), HtmlInputHidden).Value
                        drNew("ToothNo") = CType(grdItem.Rows(i).FindControl("hdnDToothNo"), HtmlInputHidden).Value
                        drNew("ToothSlno") = CType(grdItem.Rows(i).FindControl("hdnDToothSlNo"), HtmlInputHidden).Value
                        drNew("DETCOORDS") = CType(grdItem.Rows(i).FindControl("hdnDCoords"), HtmlInputHidden).Value
                        drNew("Surface") = CType(grdItem.Rows(i).FindControl("hdnDSurface"), HtmlInputHidden).Value
                        drNew("DPocPdCode") = CType(grdItem.Rows(i).FindControl("hdnDPocPdCode"), HtmlInputHidden).Value
                        drNew("ExcludeCreditLimit") = CType(grdItem.Rows(i).FindControl("hdnExcludeCreditLmit"), HtmlInputHidden).Value


                        drNew("Plain") = CType(grdItem.Rows(i).FindControl("hdnPlain"), HtmlInputHidden).Value
                        drNew("IVContrast") = CType(grdItem.Rows(i).FindControl("hdnIVContrast"), HtmlInputHidden).Value
                        drNew("RectalContrast") = CType(grdItem.Rows(i).FindControl("hdnRectalContrast"), HtmlInputHidden).Value
                        drNew("OralContrast") = CType(grdItem.Rows(i).FindControl("hdnOralContrast"), HtmlInputHidden).Value
                        drNew("Mannitol") = CType(grdItem.Rows(i).FindControl("txtMannitol"), HtmlTextArea).Value

                        drNew("pgc_OrderChecklist") = CType(grdItem.Rows(i).FindControl("hdnChecklist"), HtmlInputHidden).Value

                        drNew("pgc_checklistmandat") = CType(grdItem.Rows(i).FindControl("hdnChecklistmandat"), HtmlInputHidden).Value

                        drNew("testGroup") = CType(grdItem.Rows(i).FindControl("hdntestGroup"), HtmlInputHidden).Value

                        dtDataNew.Rows.Add(drNew)
                    Next

                    ' The new row takes its code, description, CPT, rate and tax values from the
                    ' selection row and starts as a new, unbilled item with quantity 1, no
                    ' approval status and empty values for the tooth, group and contrast fields.
                    drNew = dtDataNew.NewRow
                    drNew("PdCode") = e.CommandArgument
                    drNew("Description") = CType(grdSelectRow.FindControl("divItem"), HtmlGenericControl).InnerText
                    drNew("Qty") = "1"
                    drNew("Tooth") = ""
                    drNew("Remarks") = ""
                    ' CPT and rate are read from cells 5 and 8 of the selection row by position,
                    ' so reordering that grid's columns changes which values land here.
                    drNew("CPT") = grdSelectRow.Cells(5).Text
                    drNew("Rate") = Val(grdSelectRow.Cells(8).Text)
                    drNew("TaxAmount") = Val(CType(grdSelectRow.FindControl("hdnTaxAmount"), HtmlInputHidden).Value)
                    drNew("TaxPer") = Val(CType(grdSelectRow.FindControl("hdnTaxPer"), HtmlInputHidden).Value)
                    drNew("CessPer") = Val(CType(grdSelectRow.FindControl("hdnCessPer"), HtmlInputHidden).Value)
                    drNew("Scheme") = CType(grdSelectRow.FindControl("txtScheme"), HtmlInputHidden).Value
                    drNew("ApprovalRequired") = CType(grdSelectRow.FindControl("txtApprovalRequired"), HtmlInputHidden).Value
                    drNew("OutletCode") = CType(grdSelectRow.FindControl("txtOutletCode"), HtmlInputHidden).Value
                    drNew("ApprovalStatus") = ""
                    drNew("Billed") = "N"
                    drNew("Status") = "New"
                    ' Only the last row's serial counts: rows numbered 1, 2, 4 in that order give
                    ' the new row 5, while rows numbered 3 then 1 give 2.
                    drNew("ItemSlno") = intSelSlno + 1

                    Dim strDatefuture As String = ""
                    Dim intCountfuture As Integer
                    ' Counts existing unbilled, not removed rows of the same code with no future
                    ' date; the new row is not in the table yet, so it is not counted.
                    intCountfuture = dtDataNew.Select("PdCode='" & e.CommandArgument & "' AND Future is NULL AND status <> 'Removed' and Billed='N'", "").Count

                    ' MAX(Future) gives DBNull when no row of the code has a date, leaving
                    ' strDatefuture empty; Compute is run once to test and again to read.
                    If Not IsDBNull(dtDataNew.Compute("MAX(Future)", "PdCode='" & e.CommandArgument & "' AND Future IS NOT NULL AND status <> 'Removed'")) Then
                        strDatefuture = clsGenFun.GetDateString(CType(dtDataNew.Compute("MAX(Future)", "PdCode='" & e.CommandArgument & "' AND Future IS NOT NULL AND status <> 'Removed'"), DateTime), "dd/MM/yyyy")
                    End If

                    ' When the procedure is already open without a date and another row of it has
                    ' a future date, the new row is scheduled one day after the latest such date.
                    ' Example: an open undated row plus a row dated day D give the new row day
                    ' D+1, stored as dd/MM/yyyy text in FUTUREDATE and as a date in Future.
                    If intCountfuture > 0 And intCnt > 0 And Not strDatefuture = "" Then

                        clsGenFun.ConvertToDate(strDatefuture, dtConDate, "dd/MM/yyyy")

                        dtConDate = dtConDate.AddDays(1)
                        drNew("FUTUREDATE") = dtConDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        drNew("Future") = dtConDate
                        drNew("IsFutureRequest") = "true"
                    ElseIf intCnt > 0 And intCountfuture > 0 Then
                        drNew("FUTUREDATE") = DateTime.Now.AddDays(1).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        drNew("Future") = DateTime.Now.AddDays(1)
                        drNew("IsFutureRequest") = "true"
                    Else
                        drNew("FUTUREDATE") = ""
                        drNew("IsFutureRequest") = "false"
                    End If
                    ' This filter ignores Billed, so it also matches billed undated rows; only
                    ' when no undated, not removed row of the code exists does the new row drop
                    ' its future date.
                    If dtDataNew.Select("PdCode='" & e.CommandArgument & "' AND Future IS NULL AND status <> 'Removed'").Count = 0 Then
                        drNew("FUTUREDATE") = ""
                        drNew("IsFutureRequest") = "false"
                    End If


                    drNew("RequestedDate") = ""
                    drNew("ORDER_DATE") = ""
                    drNew("PRslno") = ""
                    drNew("Type") = CType(grdSelectRow.FindControl("hdnProcType"), HtmlInputHidden).Value
                    drNew("ReportType") = CType(grdSelectRow.FindControl("hdnReportType"), HtmlInputHidden).Value
                    drNew("OPC_APPReqRequest") = "N"
                    drNew("ProcedurePriority") = "L"
                    drNew("PECODE") = ""
                    drNew("POCODE") = ""
                    drNew("OuCode") = ""
                    drNew("GIncSlNo") = ""
                    drNew("GPrSlNO") = ""
                    drNew("INS_SLNO") = ""
                    drNew("GPrcCode") = ""
                    drNew("GInstrns") = ""
                    drNew("GPecDesc") = ""
                    drNew("GDirection") = ""
                    drNew("GClinicalInfo") = ""
                    drNew("PO_SLNO") = ""
                    drNew("ToothNo") = ""
                    drNew("ToothSlno") = ""
                    drNew("DETCOORDS") = ""
                    drNew("Surface") = ""
                    drNew("DPocPdCode") = ""
                    drNew("ExcludeCreditLimit") = ""

                    drNew("Plain") = ""
                    drNew("IVContrast") = ""
                    drNew("RectalContrast") = ""
                    drNew("OralContrast") = ""
                    drNew("Mannitol") = ""

                    drNew("pgc_OrderChecklist") = CType(grdSelectRow.FindControl("hdnChecklistItem"), HtmlInputHidden).Value

                    drNew("pgc_checklistmandat") = CType(grdSelectRow.FindControl("hdnChecklistmandatItem"), HtmlInputHidden).Value
                    drNew("testGroup") = CType(grdSelectRow.FindControl("hdntestGroupItem"), HtmlInputHidden).Value

                    dtDataNew.Rows.Add(drNew)

                    ' Commits the added rows so every row state reads Unchanged before the table
                    ' is bound.
                    dtDataNew.AcceptChanges()

                    ' The repeat-period check runs only for selection rows whose hdnDuration is
                    ' above zero, and only when the lookup returns a nonzero PDN_REPEATDURATION
                    ' and a BillDate.
                    If Val(CType(grdSelectRow.FindControl("hdnDuration"), HtmlInputHidden).Value) > 0 Then
                        Dim dttestdetails As New DataTable
                        Dim NowDateandTime As New DateTime
                        Dim Msgforinvestigation As String = ""
                        dttestdetails = ObjInvsBll.CheckProcedureTimePeriod(CType(e.CommandArgument, String), Request("DoCode"), Request("Pt_No"), "", "")

                        If dttestdetails.Rows.Count > 0 Then
                            If Not IsDBNull(dttestdetails.Rows(0)("PDN_REPEATDURATION")) AndAlso Val(dttestdetails.Rows(0)("PDN_REPEATDURATION")) <> 0 Then
                                If Not IsDBNull(dttestdetails.Rows(0)("Billdate")) Then
                                    ' An empty hdntimeperiod means no answer is pending for this
                                    ' add; a non-empty value skips the date test and goes straight
                                    ' to the answer handling below.
                                    If hdntimeperiod.Value = "" Then
                                        Dim BillDate As Date = Nothing
                                        ' Now is formatted and parsed with the same pattern as
                                        ' BillDate, so both hold whole seconds and the difference
                                        ' is in fractional days. Example: a result 12.5 days old
                                        ' against a 30-day period gives 12.5 < 30, so the dialog
                                        ' is queued and the add stops.
                                        clsGenFun.ConvertToDate(Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), NowDateandTime, "dd/MM/yyyy hh:mm:ss tt")
                                        clsGenFun.ConvertToDate(dttestdetails.Rows(0)("BillDate"), BillDate, "dd/MM/yyyy hh:mm:ss tt")
                                        Dim TimeDifference As TimeSpan = NowDateandTime - BillDate
                                        Dim datediff As Double
                                        datediff = TimeDifference.TotalDays
                                        If datediff < dttestdetails.Rows(0)("PDN_REPEATDURATION") Then
                                            Msgforinvestigation = "<h3>Investigation should be done over a specific period.</h3>"
                                            ' Lookup values go through HtmlText because the
                                            ' message is inserted as HTML into divconfirmation;
                                            ' the whole message is then JavaScript-encoded for the
                                            ' single-quoted script literal.
                                            Msgforinvestigation = Msgforinvestigation & "<span style=""display: inline-block;width: 110px;float: left;"">Procedure</span><span style=""padding-right: 6px;float: left;"">:</span><div style=""width:79%;display:inline-block;""><b>" & HtmlText(dttestdetails.Rows(0)("PDC_DESC")) & "</b></div></br>"
                                            Msgforinvestigation = Msgforinvestigation & "<span style=""display: inline-block;width: 110px;"">Test duration</span><span style=""padding-right: 6px;;"">:</span><b>" & HtmlText(dttestdetails.Rows(0)("PDN_REPEATDURATION")) & " days</b></br>"
                                            Msgforinvestigation = Msgforinvestigation & "<span style=""display: inline-block;width: 110px;"">Result entered on</span><span style=""padding-right: 6px;"">:</span><b>" & clsGenFun.GetDateString(BillDate, "dd/MM/yyyy hh:mm:ss tt") & "</b></br>"
                                            Msgforinvestigation = Msgforinvestigation & "<h4>Are you sure to continue with same procedure?</h4>"
                                            clsGenFun.RunScript(Me, " $('#divconfirmation').html('" + HttpUtility.JavaScriptStringEncode(Msgforinvestigation) + "');ShowDialogforTestperiod('" + HttpUtility.JavaScriptStringEncode(e.CommandArgument.ToString()) + "');", False)
                                            Exit Sub
                                        End If
                                    End If
                                    ' An answer of No drops the add. Any other answer, or a period
                                    ' already passed with no answer pending, clears the field on
                                    ' both client and server so the next add is checked again, and
                                    ' the add continues.
                                    If hdntimeperiod.Value.Trim = "No" Then
                                        hdntimeperiod.Value = ""
                                        Exit Sub
                                    Else
                                        clsGenFun.RunScript(Me, "$('#hdntimeperiod').val('');", False)
                                        hdntimeperiod.Value = ""
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With PrevInvgstAlert on, an earlier order of the same code for the patient,
                    ' shown by a non-null Pddate, needs the user's confirmation through
                    ' hdnprocdate.
                    If ObjDocSet.PrevInvgstAlert = "Y" Then

                        Dim dtProcDate As DataTable

                        dtProcDate = ObjInvsBll.GetProcedureDate(Request("pt_no"), CStr(e.CommandArgument))

                        If dtProcDate.Rows.Count > 0 Then
                            If Not IsDBNull(dtProcDate.Rows(0)("Pddate")) Then
                                ' An empty hdnprocdate queues the confirmation dialog, and since
                                ' the value is then not Yes the check below exits without adding
                                ' the row. Only a later request carrying Yes gets past and clears
                                ' the field so the next add asks again; any other value exits
                                ' silently.
                                If hdnprocdate.Value = "" Then
                                    clsGenFun.RunScript(Me, " $('#divconfirmation').html('" & HttpUtility.JavaScriptStringEncode("</br>" & HtmlText(dtProcDate.Rows(0)("PdName")) & " is already ordered by Dr." & HtmlText(dtProcDate.Rows(0)("Doctor")) & " on " & HtmlText(dtProcDate.Rows(0)("Pddate")) & " from " & HtmlText(dtProcDate.Rows(0)("MHC_DESC")) & ".  Do you want to continue?") & "'); ProcedureConfirm('" & HttpUtility.JavaScriptStringEncode(e.CommandArgument.ToString()) & "');", False)
                                End If

                                If hdnprocdate.Value = "Yes" Then
                                    clsGenFun.RunScript(Me, "$('#hdnprocdate').val('');", False)
                                    hdnprocdate.Value = ""
                                Else
                                    Exit Sub
                                End If
                            End If

                        End If

                    End If

                    ' Billed, unbilled and scheme totals are reset to zero, formatted with
                    ' _decimalCount decimals, before the grid is rebuilt.
                    Me.lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    Me.txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    ' Binding recreates grdItem's rows from the table, so any row value not copied
                    ' into dtDataNew is lost from existing rows.
                    grdItem.DataSource = dtDataNew
                    grdItem.DataBind()


                    ' The new row was added last, so it is the last grid row.
                    If CType(grdSelectRow.FindControl("hdnChecklistmandatItem"), HtmlInputHidden).Value = "Y" Then

                        ' The mandatory checklist overlay opens with the procedure name, encoded
                        ' for the script literal, as its heading, and shows only the new row's
                        ' checklist block.
                        RunScript("$('#divOverlayAdvice').show();$('.lblCheclistHead').text('Checklist for " + HttpUtility.JavaScriptStringEncode(CType(grdSelectRow.FindControl("divItem"), HtmlGenericControl).InnerText.Trim) + "')", False)
                        RunScript("$('#" & grdItem.Rows(grdItem.Rows.Count - 1).FindControl("divRadChecklist").ClientID & "').show();", False)

                        RunScript("Adjustpathology();setDatePicker();", False)
                    End If

                    ' Pathology and radiology pages put the cursor in the new row's remarks; other
                    ' types focus its quantity box and select the text so it can be typed over.
                    Select Case Val(Request("Type"))
                        Case InvestigationDto.InvestigationType.Pathology, InvestigationDto.InvestigationType.Radiology
                            grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtRemarks").Focus()
                        Case Else
                            grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtQty").Focus()
                            RunScript("$('#" & grdItem.Rows(grdItem.Rows.Count - 1).FindControl("txtQty").ClientID & "').select();", False)
                    End Select

                    ' CreditStatus is set before CheckCreditLimit and CheckRemarksrequired run
                    ' against the rebound grid.
                    CreditStatus = "Y"
                    CheckCreditLimit()
                    CheckRemarksrequired()

            End Select
            ' These scripts run after any command that did not exit early, setting up the date
            ' pickers again on the newly rendered rows.
            RunScript(" $('#divDictIndicator').hide();", False)
            RunScript("setDatePicker();", False)
            RunScript("setminimumDate();", False)
            ' dtDataNew has rows only after a completed add, so the count label changes only then;
            ' it counts rows whose Status is not Removed, so five rows with one removed show 4.
            If dtDataNew.Rows.Count > 0 Then
                Dim strProCnt As String
                If dtDataNew.Select("Status <>'Removed'").Count > 0 Then
                    dtDataGrid = dtDataNew.Select("Status <>'Removed'").CopyToDataTable
                    If dtDataGrid.Rows.Count > 0 Then
                        strProCnt = dtDataGrid.Rows.Count
                    Else
                        strProCnt = "0"
                    End If
                    RunScript("$('#lblProCount').text('" & strProCnt & "');", False)
                Else
                    strProCnt = "0"
                    RunScript("$('#lblProCount').text('" & strProCnt & "');", False)
                End If
            End If

        Catch ex As System.Exception
            ' Any failure is logged with the method name and request URL, the checklist overlay is
            ' hidden and a generic error dialog is shown.
            Dim clsGenFun As New GenFunction
            clsGenFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("$('#divOverlayAdvice').hide();", False)
            RunScript("ShowError('Error','Failed to Add Procedure.');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Turns any value, including Nothing, into text by concatenation and HTML-encodes it so
    ''' database values can go into dialog markup; callers that place the result in a script literal
    ''' still JavaScript-encode it.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode("" & value)
    End Function

End Class
