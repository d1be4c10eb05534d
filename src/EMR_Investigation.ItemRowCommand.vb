Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Handles the item grid's row commands. Each editing command rebuilds the whole item table
    ''' from what every row posted and rebinds the grid.
    ''' </summary>
    Protected Sub grdItem_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdItem.RowCommand
        ' dtItem starts with no columns. Only RemoveItem, ChangetoFuture and QtyChange give it a
        ' schema and rows. PATHREQUEST and RADCHECKLIST never touch it, so those commands leave
        ' the grid's bound rows as they were.
        Dim dtItem As New DataTable
        ' The clicked control's parent is the cell, and the cell's parent is the row. Command
        ' buttons must therefore sit directly in a cell. Nested any deeper, this cast throws and
        ' the catch below shows the generic error.
        Dim currentRow As GridViewRow = CType(CType(e.CommandSource, Control).Parent.Parent, GridViewRow)
        ' hdnStatus is reassigned to the current row's hidden status control on each loop pass.
        ' After a loop it refers to the last row read, not to the clicked one.
        Dim hdnStatus As HtmlControls.HtmlInputHidden
        Dim ItemBLL As New InvestigationBLL
        ' IPItemBLL serves only the IP and DS billing check in RemoveItem. ChangetoFuture and
        ' QtyChange use ItemBLL whatever the OPIP value is.
        Dim IPItemBLL As New IPInvestigationBLL
        ' ltd is used only by PATHREQUEST, to load the patient's diagnoses for the form.
        Dim ltd As New DiagnosisBLL
        Dim GF As New GenFunction
        ' irow and currentRow.RowIndex hold the same number. Both come from the row the command
        ' came from, and both are used again after the grid is rebound.
        Dim irow As Integer
        Dim BilledStatus As String
        ' dt and idx are integer row indexes, not tables. RemoveItem and ChangetoFuture loop with
        ' dt, and QtyChange and PATHREQUEST loop with idx.
        Dim idx, dt As Integer
        Dim arg As String
        ' ProCount holds the footer's procedure count as text so that it can be spliced into the
        ' lblProCount script.
        Dim ProCount As String
        ' DTGItem is a copy of the rows not marked Removed, built only to count them.
        Dim DTGItem As DataTable
        Dim procedureCode As String
        Dim dtPro As DataTable
        Dim showDiagnosis As String
        Dim strDateTime As String
        Dim RequestDateTime As DateTime
        Dim drwgrd As DataRow
        ' drProcdetail holds the in-memory pathology requests that match the clicked row's
        ' procedure code and serial.
        Dim drProcdetail As DataRow()
        Dim BilledDis As String
        Dim futuredt As DateTime
        Dim PRSlno As String
        Dim Billed As String
        Dim arr As String()

        Try
            ' RowIndex is the row's position in the grid as posted. It indexes grdItem.Rows in the
            ' loops below, which still hold the posted rows until DataBind replaces them.
            irow = currentRow.RowIndex
            ' CommandName picks the case. Only PATHREQUEST reads CommandArgument.
            arg = e.CommandName

            Select Case arg
                Case "RemoveItem"
                    ' Billed, unbilled and scheme totals are zeroed in every editing case before
                    ' the rebuild. _decimalCount sets the decimals, so 2 gives "0.00", and a
                    ' non-numeric value makes Convert.ToInt32 throw.
                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    ' Any field the grid binds to must exist in this table, or DataBind throws.
                    ' Binding is by name, so each case may add the columns in its own order.
                    dtItem.Columns.Add("PdCode")
                    dtItem.Columns.Add("Description")
                    dtItem.Columns.Add("CPT")
                    dtItem.Columns.Add("Rate")
                    dtItem.Columns.Add("TaxAmount")
                    dtItem.Columns.Add("TaxPer")
                    dtItem.Columns.Add("CessPer")
                    dtItem.Columns.Add("Qty")
                    dtItem.Columns.Add("Tooth")
                    dtItem.Columns.Add("Remarks")
                    dtItem.Columns.Add("Scheme")
                    dtItem.Columns.Add("ApprovalRequired")
                    dtItem.Columns.Add("OutletCode")
                    dtItem.Columns.Add("ApprovalStatus")
                    dtItem.Columns.Add("Billed")
                    dtItem.Columns.Add("Status")
                    dtItem.Columns.Add("ItemSlno")
                    dtItem.Columns.Add("FUTUREDATE")
                    dtItem.Columns.Add("IsFutureRequest")
                    dtItem.Columns.Add("RequestedDate")
                    dtItem.Columns.Add("PRSlno")
                    dtItem.Columns.Add("Type")
                    dtItem.Columns.Add("ReportType")
                    dtItem.Columns.Add("OPC_APPReqRequest")
                    ' Future is the only typed column, and only this case adds it. Every other
                    ' column holds text.
                    dtItem.Columns.Add("Future", GetType(DateTime))
                    dtItem.Columns.Add("ProcedurePriority")
                    dtItem.Columns.Add("ORDER_DATE")
                    ' Added for bill search
                    dtItem.Columns.Add("PECODE") 'Daten Entry/ Exit Code
                    dtItem.Columns.Add("POCODE") ' Place of Event
                    dtItem.Columns.Add("OuCode")
                    dtItem.Columns.Add("GIncSlNo")
                    dtItem.Columns.Add("GPrSlNO")
                    dtItem.Columns.Add("INS_SLNO")
                    dtItem.Columns.Add("GPrcCode")
                    dtItem.Columns.Add("GInstrns")
                    dtItem.Columns.Add("GPecDesc")
                    dtItem.Columns.Add("GDirection")
                    dtItem.Columns.Add("GClinicalInfo")

                    dtItem.Columns.Add("PO_SLNO")
                    dtItem.Columns.Add("ToothNo")
                    dtItem.Columns.Add("ToothSlno")
                    dtItem.Columns.Add("DETCOORDS")
                    dtItem.Columns.Add("Surface")
                    dtItem.Columns.Add("DPocPdCode")
                    dtItem.Columns.Add("ExcludeCreditLimit")
                    dtItem.Columns.Add("Plain")
                    dtItem.Columns.Add("IVContrast")
                    dtItem.Columns.Add("RectalContrast")
                    dtItem.Columns.Add("OralContrast")
                    dtItem.Columns.Add("Mannitol")
                    dtItem.Columns.Add("pgc_OrderChecklist")
                    dtItem.Columns.Add("pgc_checklistmandat")
                    dtItem.Columns.Add("testGroup")
                    ' Every posted row is visited in grid order. The rebuilt table therefore keeps
                    ' the on-screen order, less at most the clicked unsaved row.
                    For dt = 0 To (grdItem.Rows.Count - 1)
                        ' A row without an hdnStatus control gives Nothing here, and reading its
                        ' Value then throws into the catch. Every row template must therefore
                        ' carry this hidden field.
                        hdnStatus = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden)
                        ' A row is kept unless it is the clicked row and unsaved. The clicked
                        ' unsaved row is left out of the rebuilt table. The clicked saved row
                        ' stays in the table and gets Status "Removed" below, instead of
                        ' vanishing.
                        If currentRow.RowIndex <> dt Or hdnStatus.Value = "Saved" Then
                            ' NewRow takes the schema built above. Every column except Future is a
                            ' string column, so the posted texts are stored without conversion.
                            drwgrd = dtItem.NewRow()
                            drwgrd.Item("PdCode") = CType(grdItem.Rows(dt).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                            ' Description comes from the rendered div's InnerText, which is what
                            ' the last bind wrote, so it survives the round trip without a
                            ' separate hidden field.
                            drwgrd.Item("Description") = CType(grdItem.Rows(dt).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText
                            drwgrd.Item("Qty") = CType(grdItem.Rows(dt).FindControl("txtQty"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Tooth") = CType(grdItem.Rows(dt).FindControl("txtTooth"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Remarks") = CType(grdItem.Rows(dt).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("Scheme") = CType(grdItem.Rows(dt).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalRequired") = CType(grdItem.Rows(dt).FindControl("txtApprovalRequired"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("CPT") = CType(grdItem.Rows(dt).FindControl("hidCPT"), HtmlControls.HtmlInputHidden).Value
                            ' Rate keeps the posted text as it is, without Val. Whatever the rate
                            ' box holds, blank included, is bound back unchanged.
                            drwgrd.Item("Rate") = CType(grdItem.Rows(dt).FindControl("txtRate"), HtmlControls.HtmlInputText).Value
                            ' Val reads the leading number and stops at the first character it
                            ' cannot use. So "18%" stores 18, and blank or non-numeric text stores
                            ' 0. The number is then kept as text in the untyped column.
                            drwgrd.Item("TaxAmount") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxAmount"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("TaxPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("CessPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedCessPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("OutletCode") = CType(grdItem.Rows(dt).FindControl("txtOutletCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalStatus") = CType(grdItem.Rows(dt).FindControl("txtApprovalStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OPC_APPReqRequest") = CType(grdItem.Rows(dt).FindControl("hdnApprReqRequest"), HtmlControls.HtmlInputHidden).Value
                            ' The posted status is copied first. It is replaced just below when
                            ' the clicked saved row is being removed, and copied again when the
                            ' billing check reports the item as billed.
                            drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                            If currentRow.RowIndex = dt And hdnStatus.Value = "Saved" Then
                                drwgrd.Item("Status") = "Removed"
                            End If
                            ' ItemSlno stays text here. It becomes a number only where it is
                            ' passed to the billing checks, and it is compared as text when
                            ' matching _dtPathology.
                            drwgrd.Item("ItemSlno") = CType(grdItem.Rows(dt).FindControl("txtItemSlno"), HtmlControls.HtmlInputHidden).Value

                            ' This case reads the date from the hidden hdnFutureDate.
                            ' ChangetoFuture and QtyChange read the visible txtfuturedate box
                            ' instead.
                            drwgrd.Item("FUTUREDATE") = CType(grdItem.Rows(dt).FindControl("hdnFutureDate"), HtmlControls.HtmlInputHidden).Value      '' Futuredate changes
                            ' An empty hidden date marks a current request with no requested date.
                            If drwgrd.Item("FUTUREDATE") = "" Then
                                drwgrd.Item("IsFutureRequest") = "false"
                                drwgrd.Item("RequestedDate") = ""
                            Else
                                drwgrd.Item("IsFutureRequest") = "true"
                                GF.ConvertToDate(drwgrd.Item("FUTUREDATE"), futuredt, "dd/MM/yyyy")
                                ' Nothing compared with a DateTime means DateTime.MinValue. Future
                                ' therefore stays DBNull when futuredt holds the default value
                                ' after the dd/MM/yyyy parse.
                                If futuredt <> Nothing Then
                                    drwgrd.Item("Future") = futuredt
                                End If
                                ' The requested date is copied only for future requests, and an
                                ' empty hidden value stays "".
                                If CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                    drwgrd.Item("RequestedDate") = CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                                Else
                                    drwgrd.Item("RequestedDate") = ""
                                End If
                            End If
                            ' When the hidden order date is blank, the column gets "". ORDER_DATE
                            ' is therefore never left DBNull for a kept row.
                            If CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value <> "" Then

                                drwgrd.Item("ORDER_DATE") = CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value
                            Else
                                drwgrd.Item("ORDER_DATE") = ""
                            End If

                            drwgrd.Item("PRSlno") = CType(grdItem.Rows(dt).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value ''Resolve pathology billing issue: item slno and PR slno mismatch

                            ' The same serial is kept in a local, and the visit-based check below
                            ' receives that local rather than the row's column.
                            PRSlno = CType(grdItem.Rows(dt).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Type") = CType(grdItem.Rows(dt).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ReportType") = CType(grdItem.Rows(dt).FindControl("hdnReportType"), HtmlControls.HtmlInputHidden).Value
                            ' BilledStatus is cleared for every row, so no row sees the reply
                            ' given for the row before it.
                            BilledStatus = ""

                            ' "IP" and "DS" check billing by procedure, future date, doctor,
                            ' patient and item serial. Every other OPIP value, including an absent
                            ' one, uses the visit-based check, which also takes PRSlno. Calling
                            ' Trim or ToString on an absent query value throws, which ends in the
                            ' catch below.
                            If Request("OPIP") = "IP" Or Request("OPIP") = "DS" Then
                                ' Val gives 0 for an empty ItemSlno, so a row with no serial is
                                ' checked as serial 0.
                                BilledStatus = IPItemBLL.CheckItemBilling(drwgrd.Item("PdCode").ToString().Trim(), drwgrd.Item("FUTUREDATE").ToString().Trim(), Request("DoCode").Trim(), Request("pt_no").Trim(), Val(drwgrd.Item("ItemSlno")), 0)
                                ' A billed item takes its posted status back, which undoes the
                                ' "Removed" marking set above, so a billed saved item stays with
                                ' its old status. Any reply other than "N" or "Y" keeps the billed
                                ' flag posted with the row.
                                If BilledStatus = "N" Then
                                    drwgrd.Item("Billed") = "N"
                                ElseIf BilledStatus = "Y" Then
                                    drwgrd.Item("Billed") = "Y"
                                    drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                                Else
                                    drwgrd.Item("Billed") = CType(grdItem.Rows(dt).FindControl("txtBilledStatus"), HtmlControls.HtmlInputHidden).Value
                                End If
                            Else
                                ' ItemSlno goes through Val, so an empty serial is sent as 0 with
                                ' the visit number and PRSlno.
                                BilledStatus = ItemBLL.CheckItemBilling(drwgrd.Item("PdCode"), Request("DoCode").Trim(), Request("pt_no").Trim, Request("visitno").ToString().Trim, "", PRSlno, Val(drwgrd.Item("ItemSlno")))
                                If BilledStatus = "N" Then
                                    drwgrd.Item("Billed") = "N"
                                ElseIf BilledStatus = "Y" Then
                                    drwgrd.Item("Billed") = "Y"
                                    drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                                Else
                                    drwgrd.Item("Billed") = CType(grdItem.Rows(dt).FindControl("txtBilledStatus"), HtmlControls.HtmlInputHidden).Value
                                End If
                            End If
                            ' The priority is the list's selected value, and a list with no items
                            ' gives an empty string.
                            drwgrd.Item("ProcedurePriority") = CType(grdItem.Rows(dt).FindControl("cmbPriority"), DropDownList).SelectedValue
                            drwgrd.Item("PECODE") = CType(grdItem.Rows(dt).FindControl("hdnPECODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("POCODE") = CType(grdItem.Rows(dt).FindControl("hdnPOCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OuCode") = CType(grdItem.Rows(dt).FindControl("hdnOUCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GIncSlNo") = CType(grdItem.Rows(dt).FindControl("hdnGincslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrSlNO") = CType(grdItem.Rows(dt).FindControl("hdnGprslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("INS_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnGInsSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrcCode") = CType(grdItem.Rows(dt).FindControl("hdnGPRCCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GInstrns") = CType(grdItem.Rows(dt).FindControl("hdnGInstrns"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPecDesc") = CType(grdItem.Rows(dt).FindControl("hdnGPecDesc"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GDirection") = CType(grdItem.Rows(dt).FindControl("hdnGDirection"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GClinicalInfo") = CType(grdItem.Rows(dt).FindControl("hdnGClinicalInfo"), HtmlControls.HtmlInputHidden).Value

                            ' The columns from PO_SLNO through DPocPdCode copy hidden per-row
                            ' values straight through. Nothing in this case reads or changes them.
                            drwgrd.Item("PO_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnDPoSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothNo") = CType(grdItem.Rows(dt).FindControl("hdnDToothNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothSlno") = CType(grdItem.Rows(dt).FindControl("hdnDToothSlNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DETCOORDS") = CType(grdItem.Rows(dt).FindControl("hdnDCoords"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Surface") = CType(grdItem.Rows(dt).FindControl("hdnDSurface"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DPocPdCode") = CType(grdItem.Rows(dt).FindControl("hdnDPocPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ExcludeCreditLimit") = CType(grdItem.Rows(dt).FindControl("hdnExcludeCreditLmit"), HtmlControls.HtmlInputHidden).Value

                            ' The contrast flags and Mannitol are carried as posted. Only Mannitol
                            ' comes from a visible text area.
                            drwgrd.Item("Plain") = CType(grdItem.Rows(dt).FindControl("hdnPlain"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("IVContrast") = CType(grdItem.Rows(dt).FindControl("hdnIVContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("RectalContrast") = CType(grdItem.Rows(dt).FindControl("hdnRectalContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OralContrast") = CType(grdItem.Rows(dt).FindControl("hdnOralContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Mannitol") = CType(grdItem.Rows(dt).FindControl("txtMannitol"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("pgc_OrderChecklist") = CType(grdItem.Rows(dt).FindControl("hdnChecklist"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("pgc_checklistmandat") = CType(grdItem.Rows(dt).FindControl("hdnChecklistmandat"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("testGroup") = CType(grdItem.Rows(dt).FindControl("hdntestGroup"), HtmlControls.HtmlInputHidden).Value
                            ' Remove the same data from _dtPathology (current order pathology request), duplicates included
                            If currentRow.RowIndex = dt AndAlso _dtPathology IsNot Nothing Then
                                ' This step sits inside the keep block, so for the clicked row it
                                ' runs only when that row is saved and is being marked Removed. An
                                ' empty _dtPathology skips the lookup entirely.
                                If _dtPathology.Rows.Count > 0 Then
                                    ' The filter matches both procedure code and item serial. Two
                                    ' rows of the same procedure with serials 1 and 2 therefore
                                    ' keep their own requests, and only the clicked row's pair is
                                    ' matched.
                                    If _dtPathology.Select("Pdcode='" & drwgrd.Item("PdCode") & "' and ItemSlno='" & drwgrd.Item("ItemSlno") & "' ").Count > 0 Then
                                        Dim dr() As DataRow = _dtPathology.Select("Pdcode='" & drwgrd.Item("PdCode") & "' and ItemSlno='" & drwgrd.Item("ItemSlno") & "' ")
                                        If dr.Count > 0 Then
                                            ' Select returns a separate array, so removing its
                                            ' rows from _dtPathology inside this loop does not
                                            ' disturb the loop. Every matching request for the
                                            ' clicked row is removed.
                                            For Each drr As DataRow In dr
                                                _dtPathology.Rows.Remove(drr)
                                            Next
                                        End If
                                    End If
                                End If

                            End If
                            ' Only rows that passed the keep test reach this Add. The clicked
                            ' unsaved row is dropped simply by never being added.
                            dtItem.Rows.Add(drwgrd)
                        End If
                    Next

                    ' AcceptChanges marks every row Unchanged, so the bound table carries no
                    ' pending-change state.
                    dtItem.AcceptChanges()

                    ' Binding to the new table replaces every row control. Controls read after
                    ' this point, such as the focus target, are the freshly bound ones.
                    grdItem.DataSource = dtItem
                    grdItem.DataBind()
                    ' Focus goes to the remarks box one row above the clicked index in the rebound
                    ' grid. When the clicked index is 0 or 1, focus is left as it is.
                    If currentRow.RowIndex > 1 Then
                        ' The index always exists after the rebind. At most one row is dropped, so
                        ' with an old count of n and a clicked index k ≤ n-1, the new grid has at
                        ' least n-1 rows and k-1 ≤ n-2.
                        grdItem.Rows(currentRow.RowIndex - 1).FindControl("txtRemarks").Focus()
                    End If
                    ' When every row was dropped, the footer count goes to 0.
                    If dtItem.Rows.Count > 0 Then
                        ' On RemoveItem the procedure count in the footer was not reducing, as dtItem still holds the removed item
                        'Adding condion to verfiy status <>'Removed'
                        If dtItem.Select("Status <>'Removed'").Count > 0 Then

                            ' CopyToDataTable throws on an empty row array, which is why the count
                            ' is checked first. Here the copy always has rows, so ProCount is
                            ' that count as text. Five rows with one marked "Removed" send 4 to
                            ' the footer.
                            DTGItem = dtItem.Select("Status <>'Removed'").CopyToDataTable()
                            If DTGItem.Rows.Count > 0 Then
                                ' The integer count is stored as text for the script.
                                ProCount = DTGItem.Rows.Count
                            Else
                                ProCount = "0"
                            End If

                            ' The label is updated by script, with the count as plain digits
                            ' inside the quotes.
                            RunScript("$('#lblProCount').text('" + ProCount + "');", False)
                        Else
                            ' All remaining rows are marked Removed. The footer shows 0 even
                            ' though the grid still lists them.
                            ProCount = "0"
                            RunScript("$('#lblProCount').text('" + ProCount + "');", False)
                        End If
                    Else
                        RunScript("$('#lblProCount').text('0');", False)
                    End If
                    ' Binding replaces the row markup, so the client date pickers and minimum
                    ' dates are set up again after every rebuild.
                    RunScript("setDatePicker();", False)
                    RunScript("setminimumDate();", False)

                ' Toggles the future-date state. Rows are rebuilt from the posted controls, and
                ' only the clicked row changes, and only while hdnApplyAll is not "Y".
                Case "ChangetoFuture"
                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    ' ChangetoFuture builds the same columns as RemoveItem except the typed Future
                    ' column, so nothing is bound to Future in this case.
                    dtItem.Columns.Add("PdCode")
                    dtItem.Columns.Add("Description")
                    dtItem.Columns.Add("CPT")
                    dtItem.Columns.Add("Rate")
                    dtItem.Columns.Add("TaxAmount")
                    dtItem.Columns.Add("TaxPer")
                    dtItem.Columns.Add("CessPer")
                    dtItem.Columns.Add("Qty")
                    dtItem.Columns.Add("Tooth")
                    dtItem.Columns.Add("Remarks")
                    dtItem.Columns.Add("Scheme")
                    dtItem.Columns.Add("ApprovalRequired")
                    dtItem.Columns.Add("OutletCode")
                    dtItem.Columns.Add("ApprovalStatus")
                    dtItem.Columns.Add("Billed")
                    dtItem.Columns.Add("Status")
                    dtItem.Columns.Add("ItemSlno")
                    dtItem.Columns.Add("FUTUREDATE")
                    dtItem.Columns.Add("IsFutureRequest")
                    dtItem.Columns.Add("RequestedDate")
                    dtItem.Columns.Add("PRSlno")
                    dtItem.Columns.Add("OPC_APPReqRequest")
                    dtItem.Columns.Add("Type")
                    dtItem.Columns.Add("ReportType")
                    dtItem.Columns.Add("ProcedurePriority")
                    dtItem.Columns.Add("ORDER_DATE")
                    ' Added for bill search
                    dtItem.Columns.Add("PECODE") 'Daten Entry/ Exit Code
                    dtItem.Columns.Add("POCODE") ' Place of Event
                    dtItem.Columns.Add("OuCode")
                    dtItem.Columns.Add("GIncSlNo")
                    dtItem.Columns.Add("GPrSlNO")
                    dtItem.Columns.Add("INS_SLNO")
                    dtItem.Columns.Add("GPrcCode")
                    dtItem.Columns.Add("GInstrns")
                    dtItem.Columns.Add("GPecDesc")
                    dtItem.Columns.Add("GDirection")
                    dtItem.Columns.Add("GClinicalInfo")

                    dtItem.Columns.Add("PO_SLNO")
                    dtItem.Columns.Add("ToothNo")
                    dtItem.Columns.Add("ToothSlno")
                    dtItem.Columns.Add("DETCOORDS")
                    dtItem.Columns.Add("Surface")
                    dtItem.Columns.Add("DPocPdCode")
                    dtItem.Columns.Add("ExcludeCreditLimit")
                    dtItem.Columns.Add("Plain")
                    dtItem.Columns.Add("IVContrast")
                    dtItem.Columns.Add("RectalContrast")
                    dtItem.Columns.Add("OralContrast")
                    dtItem.Columns.Add("Mannitol")
                    dtItem.Columns.Add("pgc_OrderChecklist")
                    dtItem.Columns.Add("pgc_checklistmandat")
                    dtItem.Columns.Add("testGroup")
                    ' Every row is kept here. Nothing is removed; only the future-date fields are
                    ' worked out again.
                    For dt = 0 To (grdItem.Rows.Count - 1)
                        hdnStatus = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden)
                        ' Saved rows are checked for billing. Unsaved rows in the Else branch skip
                        ' the check, so their Billed stays empty.
                        If hdnStatus.Value = "Saved" Then
                            ' Saved rows are built in full here, with their billing reply deciding
                            ' whether the toggle may apply.
                            drwgrd = dtItem.NewRow()
                            drwgrd.Item("PdCode") = CType(grdItem.Rows(dt).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Description") = CType(grdItem.Rows(dt).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText
                            drwgrd.Item("Qty") = CType(grdItem.Rows(dt).FindControl("txtQty"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Tooth") = CType(grdItem.Rows(dt).FindControl("txtTooth"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Remarks") = CType(grdItem.Rows(dt).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("Scheme") = CType(grdItem.Rows(dt).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalRequired") = CType(grdItem.Rows(dt).FindControl("txtApprovalRequired"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("CPT") = CType(grdItem.Rows(dt).FindControl("hidCPT"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Rate") = CType(grdItem.Rows(dt).FindControl("txtRate"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("TaxAmount") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxAmount"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("TaxPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("CessPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedCessPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("OutletCode") = CType(grdItem.Rows(dt).FindControl("txtOutletCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalStatus") = CType(grdItem.Rows(dt).FindControl("txtApprovalStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ItemSlno") = CType(grdItem.Rows(dt).FindControl("txtItemSlno"), HtmlControls.HtmlInputHidden).Value
                            ' FUTUREDATE starts as the text in the visible date box. The toggle
                            ' below may overwrite it with tomorrow, and the other branches leave
                            ' the posted text in place.
                            drwgrd.Item("FUTUREDATE") = CType(grdItem.Rows(dt).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value
                            ' PRSlno is read before the billing check, because that check takes it
                            ' from the row.
                            drwgrd.Item("PRSlno") = CType(grdItem.Rows(dt).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Type") = CType(grdItem.Rows(dt).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ReportType") = CType(grdItem.Rows(dt).FindControl("hdnReportType"), HtmlControls.HtmlInputHidden).Value
                            ' Here and in QtyChange, the approval request comes from the chkAppReq
                            ' box as "Y" or "N". RemoveItem copies the hidden hdnApprReqRequest
                            ' instead.
                            drwgrd.Item("OPC_APPReqRequest") = IIf(CType(grdItem.Rows(dt).FindControl("chkAppReq"), HtmlControls.HtmlInputCheckBox).Checked, "Y", "N")

                            ' This case always uses the visit-based billing check, whatever the
                            ' OPIP value is.
                            Billed = ItemBLL.CheckItemBilling(drwgrd.Item("PdCode"), Request("DoCode").Trim(), Request("pt_no").Trim, Request("visitno").ToString().Trim, "", drwgrd.Item("PRSlno"), Val(drwgrd.Item("ItemSlno")))
                            ' A blank reply counts as unbilled here. In the other cases a blank
                            ' reply falls back to the posted flag.
                            If Billed = "N" Or Billed = "" Then
                                drwgrd.Item("Billed") = "N"
                                ' For the clicked unbilled row, a hidden date box means it is not
                                ' yet future, so it becomes a future request for tomorrow. A
                                ' visible box switches it back to a current request.
                                If currentRow.RowIndex = dt And hdnApplyAll.Value <> "Y" Then
                                    ' The style attribute is the one the control keeps in view state
                                    ' from the last server render, not changes made in the
                                    ' browser. The toggle therefore follows the display state the
                                    ' previous bind wrote.
                                    If CType(grdItem.Rows(dt).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Attributes("style").Contains("display:none") Then
                                        ' Going future clears RequestedDate, so an earlier
                                        ' requested date is not carried into the new future
                                        ' request.
                                        drwgrd.Item("IsFutureRequest") = "true"
                                        drwgrd.Item("RequestedDate") = ""
                                        ' Tomorrow is taken from the server clock, so a click on
                                        ' the last day of a month gives the 1st of the next month.
                                        ' The "/" in the pattern is the server culture's date
                                        ' separator, so the stored text follows that culture.
                                        drwgrd.Item("FUTUREDATE") = DateTime.Now.AddDays(1).ToString("dd/MM/yyyy")
                                    Else
                                        ' Going back to current keeps FUTUREDATE as the date box
                                        ' text. Only IsFutureRequest and RequestedDate change.
                                        drwgrd.Item("IsFutureRequest") = "false"
                                        If CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                            drwgrd.Item("RequestedDate") = CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                                        Else
                                            drwgrd.Item("RequestedDate") = ""
                                        End If
                                    End If
                                Else
                                    ' Rows other than the clicked one, and every row when
                                    ' apply-all is set, keep the state their date box shows.
                                    If CType(grdItem.Rows(dt).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Attributes("style").Contains("display:none") Then
                                        ' For these rows a hidden box means current, the reverse
                                        ' of the toggle above.
                                        drwgrd.Item("IsFutureRequest") = "false"
                                        drwgrd.Item("RequestedDate") = ""
                                    Else
                                        drwgrd.Item("IsFutureRequest") = "true"
                                        If CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                            drwgrd.Item("RequestedDate") = CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                                        Else
                                            drwgrd.Item("RequestedDate") = ""
                                        End If
                                    End If
                                End If
                            ElseIf Billed = "Y" Then
                                ' A billed row is never toggled, clicked or not. Its future state
                                ' follows its date box, as for untouched rows.
                                drwgrd.Item("Billed") = "Y"
                                ' Status is copied again from the posted value it already held, so
                                ' a billed row keeps its posted status.
                                drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value

                                If CType(grdItem.Rows(dt).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Attributes("style").Contains("display:none") Then
                                    drwgrd.Item("IsFutureRequest") = "false"
                                    drwgrd.Item("RequestedDate") = ""
                                Else
                                    drwgrd.Item("IsFutureRequest") = "true"
                                    If CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                        drwgrd.Item("RequestedDate") = CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                                    Else
                                        drwgrd.Item("RequestedDate") = ""
                                    End If
                                End If

                            Else
                                ' For any other reply, the row keeps its posted billed flag.
                                ' IsFutureRequest and RequestedDate are not set, so they bind as
                                ' DBNull.
                                drwgrd.Item("Billed") = CType(grdItem.Rows(dt).FindControl("txtBilledStatus"), HtmlControls.HtmlInputHidden).Value
                            End If
                            ' The order date is copied for saved rows on every billing branch,
                            ' blank stored as "".
                            If CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                drwgrd.Item("ORDER_DATE") = CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value
                            Else
                                drwgrd.Item("ORDER_DATE") = ""
                            End If
                            drwgrd.Item("ProcedurePriority") = CType(grdItem.Rows(dt).FindControl("cmbPriority"), DropDownList).SelectedValue
                            drwgrd.Item("PECODE") = CType(grdItem.Rows(dt).FindControl("hdnPECODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("POCODE") = CType(grdItem.Rows(dt).FindControl("hdnPOCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OuCode") = CType(grdItem.Rows(dt).FindControl("hdnOUCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GIncSlNo") = CType(grdItem.Rows(dt).FindControl("hdnGincslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrSlNO") = CType(grdItem.Rows(dt).FindControl("hdnGprslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("INS_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnGInsSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrcCode") = CType(grdItem.Rows(dt).FindControl("hdnGPRCCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GInstrns") = CType(grdItem.Rows(dt).FindControl("hdnGInstrns"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPecDesc") = CType(grdItem.Rows(dt).FindControl("hdnGPecDesc"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GDirection") = CType(grdItem.Rows(dt).FindControl("hdnGDirection"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GClinicalInfo") = CType(grdItem.Rows(dt).FindControl("hdnGClinicalInfo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("PO_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnDPoSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothNo") = CType(grdItem.Rows(dt).FindControl("hdnDToothNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothSlno") = CType(grdItem.Rows(dt).FindControl("hdnDToothSlNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DETCOORDS") = CType(grdItem.Rows(dt).FindControl("hdnDCoords"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Surface") = CType(grdItem.Rows(dt).FindControl("hdnDSurface"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DPocPdCode") = CType(grdItem.Rows(dt).FindControl("hdnDPocPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ExcludeCreditLimit") = CType(grdItem.Rows(dt).FindControl("hdnExcludeCreditLmit"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Plain") = CType(grdItem.Rows(dt).FindControl("hdnPlain"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("IVContrast") = CType(grdItem.Rows(dt).FindControl("hdnIVContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("RectalContrast") = CType(grdItem.Rows(dt).FindControl("hdnRectalContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OralContrast") = CType(grdItem.Rows(dt).FindControl("hdnOralContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Mannitol") = CType(grdItem.Rows(dt).FindControl("txtMannitol"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("pgc_OrderChecklist") = CType(grdItem.Rows(dt).FindControl("hdnChecklist"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("pgc_checklistmandat") = CType(grdItem.Rows(dt).FindControl("hdnChecklistmandat"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("testGroup") = CType(grdItem.Rows(dt).FindControl("hdntestGroup"), HtmlControls.HtmlInputHidden).Value
                            ' The saved row joins the table in its original grid position.
                            dtItem.Rows.Add(drwgrd)
                        Else
                            ' Unsaved rows toggle on the text in the date box, not on its display
                            ' style.
                            drwgrd = dtItem.NewRow()
                            drwgrd.Item("PdCode") = CType(grdItem.Rows(dt).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Description") = CType(grdItem.Rows(dt).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText
                            drwgrd.Item("Qty") = CType(grdItem.Rows(dt).FindControl("txtQty"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Tooth") = CType(grdItem.Rows(dt).FindControl("txtTooth"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Remarks") = CType(grdItem.Rows(dt).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("Scheme") = CType(grdItem.Rows(dt).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalRequired") = CType(grdItem.Rows(dt).FindControl("txtApprovalRequired"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("CPT") = CType(grdItem.Rows(dt).FindControl("hidCPT"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Rate") = CType(grdItem.Rows(dt).FindControl("txtRate"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("TaxAmount") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxAmount"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("TaxPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedTaxPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("CessPer") = Val(CType(grdItem.Rows(dt).FindControl("hdnSelectedCessPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("OutletCode") = CType(grdItem.Rows(dt).FindControl("txtOutletCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalStatus") = CType(grdItem.Rows(dt).FindControl("txtApprovalStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Status") = CType(grdItem.Rows(dt).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ItemSlno") = CType(grdItem.Rows(dt).FindControl("txtItemSlno"), HtmlControls.HtmlInputHidden).Value
                            ' FUTUREDATE is the posted date box text. The blocks below may clear
                            ' it or replace it with tomorrow.
                            drwgrd.Item("FUTUREDATE") = CType(grdItem.Rows(dt).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value
                            ' For the clicked unsaved row, an existing date is cleared to make it
                            ' a current request, and an empty box gets tomorrow's date.
                            If currentRow.RowIndex = dt And hdnApplyAll.Value <> "Y" Then
                                ' Any text in the box, even text that is not a date, counts as
                                ' future and is cleared here.
                                If drwgrd.Item("FUTUREDATE") <> "" Then
                                    drwgrd.Item("IsFutureRequest") = "false"
                                    drwgrd.Item("RequestedDate") = ""
                                    drwgrd.Item("FUTUREDATE") = ""
                                Else
                                    drwgrd.Item("IsFutureRequest") = "true"
                                    ' Tomorrow is written in the same dd/MM/yyyy pattern the saved
                                    ' branch uses.
                                    drwgrd.Item("FUTUREDATE") = DateTime.Now.AddDays(1).ToString("dd/MM/yyyy")
                                    drwgrd.Item("RequestedDate") = ""
                                End If

                            Else
                                ' Other unsaved rows stay future exactly when the date box has
                                ' text, and they keep their posted requested date.
                                If drwgrd.Item("FUTUREDATE") <> "" Then
                                    drwgrd.Item("IsFutureRequest") = "true"
                                    ' The posted requested date is copied as it is, blank
                                    ' included.
                                    drwgrd.Item("RequestedDate") = CType(grdItem.Rows(dt).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value

                                Else
                                    drwgrd.Item("IsFutureRequest") = "false"
                                    ' A row with an empty box is stored as current with both dates
                                    ' blank.
                                    drwgrd.Item("FUTUREDATE") = ""
                                    drwgrd.Item("RequestedDate") = ""

                                End If
                            End If


                            drwgrd.Item("PRSlno") = CType(grdItem.Rows(dt).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Type") = CType(grdItem.Rows(dt).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value
                            ' The approval request follows the checkbox, exactly as in the saved
                            ' branch.
                            drwgrd.Item("OPC_APPReqRequest") = IIf(CType(grdItem.Rows(dt).FindControl("chkAppReq"), HtmlControls.HtmlInputCheckBox).Checked, "Y", "N")

                            If CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                drwgrd.Item("ORDER_DATE") = CType(grdItem.Rows(dt).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value
                            Else
                                drwgrd.Item("ORDER_DATE") = ""
                            End If
                            drwgrd.Item("ProcedurePriority") = CType(grdItem.Rows(dt).FindControl("cmbPriority"), DropDownList).SelectedValue
                            drwgrd.Item("PECODE") = CType(grdItem.Rows(dt).FindControl("hdnPECODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("POCODE") = CType(grdItem.Rows(dt).FindControl("hdnPOCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OuCode") = CType(grdItem.Rows(dt).FindControl("hdnOUCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GIncSlNo") = CType(grdItem.Rows(dt).FindControl("hdnGincslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrSlNO") = CType(grdItem.Rows(dt).FindControl("hdnGprslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("INS_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnGInsSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrcCode") = CType(grdItem.Rows(dt).FindControl("hdnGPRCCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GInstrns") = CType(grdItem.Rows(dt).FindControl("hdnGInstrns"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPecDesc") = CType(grdItem.Rows(dt).FindControl("hdnGPecDesc"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GDirection") = CType(grdItem.Rows(dt).FindControl("hdnGDirection"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GClinicalInfo") = CType(grdItem.Rows(dt).FindControl("hdnGClinicalInfo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("PO_SLNO") = CType(grdItem.Rows(dt).FindControl("hdnDPoSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothNo") = CType(grdItem.Rows(dt).FindControl("hdnDToothNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothSlno") = CType(grdItem.Rows(dt).FindControl("hdnDToothSlNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DETCOORDS") = CType(grdItem.Rows(dt).FindControl("hdnDCoords"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Surface") = CType(grdItem.Rows(dt).FindControl("hdnDSurface"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DPocPdCode") = CType(grdItem.Rows(dt).FindControl("hdnDPocPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ExcludeCreditLimit") = CType(grdItem.Rows(dt).FindControl("hdnExcludeCreditLmit"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Plain") = CType(grdItem.Rows(dt).FindControl("hdnPlain"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("IVContrast") = CType(grdItem.Rows(dt).FindControl("hdnIVContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("RectalContrast") = CType(grdItem.Rows(dt).FindControl("hdnRectalContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OralContrast") = CType(grdItem.Rows(dt).FindControl("hdnOralContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Mannitol") = CType(grdItem.Rows(dt).FindControl("txtMannitol"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("pgc_OrderChecklist") = CType(grdItem.Rows(dt).FindControl("hdnChecklist"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("pgc_checklistmandat") = CType(grdItem.Rows(dt).FindControl("hdnChecklistmandat"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("testGroup") = CType(grdItem.Rows(dt).FindControl("hdntestGroup"), HtmlControls.HtmlInputHidden).Value
                            ' The unsaved row joins the table in its original grid position.
                            dtItem.Rows.Add(drwgrd)
                        End If

                    Next
                    dtItem.AcceptChanges()

                    grdItem.DataSource = dtItem
                    ' The rows are bound before hdnApplyAll is reset, so the reset affects only
                    ' the next postback.
                    grdItem.DataBind()
                    ' Reset after the rebind, so the next click toggles a single row again unless
                    ' the page sets apply-all once more.
                    hdnApplyAll.Value = "N"
                    RunScript("setDatePicker();", False)
                    RunScript("setminimumDate();", False)
                ' Rebuilds the grid after a quantity edit, so the new txtQty value is carried into
                ' the rebound rows with a fresh billing flag.
                Case "QtyChange"
                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

                    dtItem.Columns.Add("PdCode")
                    dtItem.Columns.Add("Description")
                    dtItem.Columns.Add("CPT")
                    dtItem.Columns.Add("Rate")
                    dtItem.Columns.Add("TaxAmount")
                    dtItem.Columns.Add("TaxPer")
                    dtItem.Columns.Add("CessPer")
                    dtItem.Columns.Add("Qty")
                    dtItem.Columns.Add("Tooth")
                    dtItem.Columns.Add("Remarks")
                    dtItem.Columns.Add("Scheme")
                    dtItem.Columns.Add("ApprovalRequired")
                    dtItem.Columns.Add("OutletCode")
                    dtItem.Columns.Add("ApprovalStatus")
                    dtItem.Columns.Add("Billed")
                    dtItem.Columns.Add("Status")
                    dtItem.Columns.Add("ItemSlno")
                    dtItem.Columns.Add("FUTUREDATE")
                    dtItem.Columns.Add("IsFutureRequest")
                    dtItem.Columns.Add("RequestedDate")
                    dtItem.Columns.Add("PRSlno")
                    dtItem.Columns.Add("Type")
                    dtItem.Columns.Add("ReportType")
                    dtItem.Columns.Add("OPC_APPReqRequest")
                    dtItem.Columns.Add("ProcedurePriority")
                    dtItem.Columns.Add("ORDER_DATE")
                    ' Added for bill search
                    dtItem.Columns.Add("PECODE") 'Daten Entry/ Exit Code
                    dtItem.Columns.Add("POCODE") ' Place of Event
                    dtItem.Columns.Add("OuCode")
                    dtItem.Columns.Add("GIncSlNo")
                    dtItem.Columns.Add("GPrSlNO")
                    dtItem.Columns.Add("INS_SLNO")
                    dtItem.Columns.Add("GPrcCode")
                    dtItem.Columns.Add("GInstrns")
                    dtItem.Columns.Add("GPecDesc")
                    dtItem.Columns.Add("GDirection")
                    dtItem.Columns.Add("GClinicalInfo")

                    dtItem.Columns.Add("PO_SLNO")
                    dtItem.Columns.Add("ToothNo")
                    dtItem.Columns.Add("ToothSlno")
                    dtItem.Columns.Add("DETCOORDS")
                    dtItem.Columns.Add("Surface")
                    dtItem.Columns.Add("DPocPdCode")
                    dtItem.Columns.Add("ExcludeCreditLimit")
                    dtItem.Columns.Add("Plain")
                    dtItem.Columns.Add("IVContrast")
                    dtItem.Columns.Add("RectalContrast")
                    dtItem.Columns.Add("OralContrast")
                    dtItem.Columns.Add("Mannitol")
                    dtItem.Columns.Add("pgc_OrderChecklist") ''added for order checklist
                    dtItem.Columns.Add("pgc_checklistmandat")
                    dtItem.Columns.Add("testGroup")
                    ' Every row is kept and rebuilt, saved or not. Nothing is dropped and no row
                    ' is toggled, so a quantity edit changes only what the posted controls already
                    ' show.
                    For idx = 0 To (grdItem.Rows.Count - 1)
                        hdnStatus = CType(grdItem.Rows(idx).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden)
                            drwgrd = dtItem.NewRow()
                            drwgrd.Item("PdCode") = CType(grdItem.Rows(idx).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Description") = CType(grdItem.Rows(idx).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText
                            ' Qty is stored as the posted text, without Val. "2.5" or a blank box
                            ' is bound back as typed.
                            drwgrd.Item("Qty") = CType(grdItem.Rows(idx).FindControl("txtQty"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Tooth") = CType(grdItem.Rows(idx).FindControl("txtTooth"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("Remarks") = CType(grdItem.Rows(idx).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("Scheme") = CType(grdItem.Rows(idx).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalRequired") = CType(grdItem.Rows(idx).FindControl("txtApprovalRequired"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("CPT") = CType(grdItem.Rows(idx).FindControl("hidCPT"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Rate") = CType(grdItem.Rows(idx).FindControl("txtRate"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("TaxAmount") = Val(CType(grdItem.Rows(idx).FindControl("hdnSelectedTaxAmount"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("TaxPer") = Val(CType(grdItem.Rows(idx).FindControl("hdnSelectedTaxPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("CessPer") = Val(CType(grdItem.Rows(idx).FindControl("hdnSelectedCessPer"), HtmlControls.HtmlInputHidden).Value)
                            drwgrd.Item("OutletCode") = CType(grdItem.Rows(idx).FindControl("txtOutletCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ApprovalStatus") = CType(grdItem.Rows(idx).FindControl("txtApprovalStatus"), HtmlControls.HtmlInputHidden).Value
                            ' The posted status is kept unless the billing reply below copies it
                            ' again.
                            drwgrd.Item("Status") = CType(grdItem.Rows(idx).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ItemSlno") = CType(grdItem.Rows(idx).FindControl("txtItemSlno"), HtmlControls.HtmlInputHidden).Value
                            ' FUTUREDATE is the box text whether or not the box is shown. A hidden
                            ' box with leftover text keeps that text while IsFutureRequest becomes
                            ' false.
                            drwgrd.Item("FUTUREDATE") = CType(grdItem.Rows(idx).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value
                            drwgrd.Item("OPC_APPReqRequest") = IIf(CType(grdItem.Rows(idx).FindControl("chkAppReq"), HtmlControls.HtmlInputCheckBox).Checked, "Y", "N")
                            ' A hidden date box means a current request; a visible one means
                            ' future, whatever text it holds.
                            If CType(grdItem.Rows(idx).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Attributes("style").Contains("display:none") Then
                                drwgrd.Item("IsFutureRequest") = "false"
                                drwgrd.Item("RequestedDate") = ""

                            Else
                                drwgrd.Item("IsFutureRequest") = "true"
                                If CType(grdItem.Rows(idx).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                    drwgrd.Item("RequestedDate") = CType(grdItem.Rows(idx).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                                Else
                                    drwgrd.Item("RequestedDate") = ""
                                End If

                            End If
                            If CType(grdItem.Rows(idx).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                                drwgrd.Item("ORDER_DATE") = CType(grdItem.Rows(idx).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value
                            Else
                                drwgrd.Item("ORDER_DATE") = ""
                            End If
                            ' PRSlno is set before the billing check, which takes it from the row.
                            drwgrd.Item("PRSlno") = CType(grdItem.Rows(idx).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Type") = CType(grdItem.Rows(idx).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value
                            ' Only the visit-based billing check is used, as in ChangetoFuture.
                            BilledDis = ItemBLL.CheckItemBilling(drwgrd.Item("PdCode"), Request("DoCode").Trim(), Request("pt_no").Trim, Request("visitno").ToString().Trim, "", drwgrd.Item("PRSlno"), Val(drwgrd.Item("ItemSlno")))
                            ' Billing replies are handled as in RemoveItem. "N" and "Y" set the
                            ' flag, and anything else, blank included, falls back to the posted
                            ' txtBilledStatus.
                            If BilledDis = "N" Then
                                drwgrd.Item("Billed") = "N"
                            ElseIf BilledDis = "Y" Then
                                drwgrd.Item("Billed") = "Y"
                                drwgrd.Item("Status") = CType(grdItem.Rows(idx).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value
                            Else
                                drwgrd.Item("Billed") = CType(grdItem.Rows(idx).FindControl("txtBilledStatus"), HtmlControls.HtmlInputHidden).Value
                            End If

                            ' ReportType is read after the billing step here. Columns are
                            ' addressed by name, so the position changes nothing.
                            drwgrd.Item("ReportType") = CType(grdItem.Rows(idx).FindControl("hdnReportType"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ProcedurePriority") = CType(grdItem.Rows(idx).FindControl("cmbPriority"), DropDownList).SelectedValue
                            drwgrd.Item("PECODE") = CType(grdItem.Rows(idx).FindControl("hdnPECODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("POCODE") = CType(grdItem.Rows(idx).FindControl("hdnPOCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OuCode") = CType(grdItem.Rows(idx).FindControl("hdnOUCODE"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GIncSlNo") = CType(grdItem.Rows(idx).FindControl("hdnGincslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrSlNO") = CType(grdItem.Rows(idx).FindControl("hdnGprslno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("INS_SLNO") = CType(grdItem.Rows(idx).FindControl("hdnGInsSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPrcCode") = CType(grdItem.Rows(idx).FindControl("hdnGPRCCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GInstrns") = CType(grdItem.Rows(idx).FindControl("hdnGInstrns"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GPecDesc") = CType(grdItem.Rows(idx).FindControl("hdnGPecDesc"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GDirection") = CType(grdItem.Rows(idx).FindControl("hdnGDirection"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("GClinicalInfo") = CType(grdItem.Rows(idx).FindControl("hdnGClinicalInfo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("PO_SLNO") = CType(grdItem.Rows(idx).FindControl("hdnDPoSlno"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothNo") = CType(grdItem.Rows(idx).FindControl("hdnDToothNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ToothSlno") = CType(grdItem.Rows(idx).FindControl("hdnDToothSlNo"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DETCOORDS") = CType(grdItem.Rows(idx).FindControl("hdnDCoords"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Surface") = CType(grdItem.Rows(idx).FindControl("hdnDSurface"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("DPocPdCode") = CType(grdItem.Rows(idx).FindControl("hdnDPocPdCode"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("ExcludeCreditLimit") = CType(grdItem.Rows(idx).FindControl("hdnExcludeCreditLmit"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Plain") = CType(grdItem.Rows(idx).FindControl("hdnPlain"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("IVContrast") = CType(grdItem.Rows(idx).FindControl("hdnIVContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("RectalContrast") = CType(grdItem.Rows(idx).FindControl("hdnRectalContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("OralContrast") = CType(grdItem.Rows(idx).FindControl("hdnOralContrast"), HtmlControls.HtmlInputHidden).Value
                            drwgrd.Item("Mannitol") = CType(grdItem.Rows(idx).FindControl("txtMannitol"), HtmlControls.HtmlTextArea).Value
                            drwgrd.Item("pgc_OrderChecklist") = CType(grdItem.Rows(idx).FindControl("hdnChecklist"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("pgc_checklistmandat") = CType(grdItem.Rows(idx).FindControl("hdnChecklistmandat"), HtmlControls.HtmlInputHidden).Value ''added for order checklist
                            drwgrd.Item("testGroup") = CType(grdItem.Rows(idx).FindControl("hdntestGroup"), HtmlControls.HtmlInputHidden).Value
                            ' Every posted row is added back, so the table has as many rows as the
                            ' grid had.
                            dtItem.Rows.Add(drwgrd)

                    Next
                    dtItem.AcceptChanges()

                    grdItem.DataSource = dtItem
                    grdItem.DataBind()
                    RunScript("setDatePicker();", False)
                    RunScript("setminimumDate();", False)

                    ' irow is the clicked row's index, read before the rebind.
                    RunScript("$('#" & grdItem.Rows(irow).FindControl("txtQty").ClientID & "').focusTextToEnd();", True)

                    ' Server-side focus on the same row's quantity box after the rebind.
                    DirectCast(grdItem.Rows(currentRow.RowIndex).FindControl("txtQty"), HtmlControls.HtmlInputText).Focus()

                ' Opens the pathology request form for the clicked row. The form is filled from a
                ' request already held for this procedure and item serial, or loaded fresh when
                ' there is none.
                Case "PATHREQUEST"
                    ' showDiagnosis is cleared on each click, so diagnoses from an earlier click
                    ' are not appended again.
                    showDiagnosis = ""
                    ' Diagnoses are looked up by patient and doctor from the query string, with
                    ' the 0 and "" arguments passed as they stand.
                    dtPro = ltd.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), "")

                    ' A table that is Nothing, or one with no rows, leaves showDiagnosis empty.
                    If dtPro IsNot Nothing Then
                        If dtPro.Rows.Count > 0 Then
                            For Each drRow As DataRow In dtPro.Rows
                                If showDiagnosis <> "" Then
                                    showDiagnosis = showDiagnosis & ","
                                End If
                                ' Diagnoses are joined as description(code) with commas, so two
                                ' rows give "DescA(C1),DescB(C2)". No rows leave the box empty.
                                showDiagnosis = showDiagnosis & drRow("ICD_DESC") & "(" & drRow("ICD_CODE") & ")"
                            Next
                        End If
                    End If

                    ' When the request comes from _dtPathology, txtDiagnosis keeps this
                    ' comma-joined text. When LoadPathologyrequestForm runs instead, it writes the
                    ' text again with each comma turned into a line break.
                    txtDiagnosis.Value = showDiagnosis
                    ' The loop walks the rows only to find the clicked index. Exactly one pass
                    ' matches, because the index comes from a row of this grid.
                    For idx = 0 To (grdItem.Rows.Count - 1)
                        If currentRow.RowIndex = idx Then
                            ' CommandArgument must hold at least two parts split by ";", and the
                            ' second is the item serial, so "x;12" gives 12. Fewer parts throw
                            ' into the catch.
                            arr = e.CommandArgument.ToString().Split(";")
                            hidSerailNo.Value = arr(1).ToString()
                            ' The procedure code comes from the row's hidden field, while the
                            ' serial came from CommandArgument. Both must belong to the same row
                            ' for the lookup below to find its request.
                            procedureCode = CType(grdItem.Rows(idx).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                            hidProcedureCode.Value = procedureCode
                            ' With no _dtPathology at all, the form is filled from the stored
                            ' request through LoadPathologyrequestForm.
                            If _dtPathology IsNot Nothing Then
                                If _dtPathology.Rows.Count > 0 Then
                                    ' The same Pdcode and ItemSlno pair that RemoveItem uses to
                                    ' drop requests finds them here.
                                    If _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ").Count > 0 Then
                                        ' The same filter is run again to get the rows themselves.
                                        drProcdetail = _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ")
                                        If drProcdetail.Count > 0 Then
                                            ' If several requests match, each one overwrites the
                                            ' form in turn, so the last match wins. A DBNull
                                            ' column leaves its control as it already was.
                                            For Each drRow As DataRow In drProcdetail
                                                ' The in-memory request uses its own column names,
                                                ' such as ReqType and Specimen, unlike the PAC_ and
                                                ' PA_ columns that LoadPathologyrequestForm reads.
                                                If IsDBNull(drRow("ReqType")) = False Then
                                                    rbtnlrequesttype.SelectedValue = drRow("ReqType").ToString
                                                End If
                                                If IsDBNull(drRow("Specimen")) = False Then
                                                    txtSpecimen.Value = drRow("Specimen").ToString
                                                End If
                                                If IsDBNull(drRow("ClinicalDetail")) = False Then
                                                    txtClinicaldetail.Value = drRow("ClinicalDetail").ToString
                                                End If
                                                If IsDBNull(drRow("Radiology")) = False Then
                                                    txtRadioFindings.Value = drRow("Radiology").ToString
                                                End If
                                                If IsDBNull(drRow("PreOperative")) = False Then
                                                    txtPreoperative.Value = drRow("PreOperative").ToString
                                                End If
                                                If IsDBNull(drRow("IsPrevBiopsy")) = False Then
                                                    ' Only "Y" shows the previous-biopsy fields; any
                                                    ' other value selects "N" and hides them.
                                                    If drRow("IsPrevBiopsy") = "Y" Then
                                                        rbtnlPrevBiopsy.SelectedValue = "Y"
                                                        RunScript("$('#tdcapprev').show();", False)
                                                        RunScript("$('#tdPrevbiopsydetail').show();", False)
                                                    Else
                                                        rbtnlPrevBiopsy.SelectedValue = "N"
                                                        RunScript("$('#tdcapprev').hide();", False)
                                                        RunScript("$('#tdPrevbiopsydetail').hide();", False)
                                                    End If
                                                End If
                                                If IsDBNull(drRow("PrevBiopsyDetail")) = False Then
                                                    txtPrevBiopsy.Value = drRow("PrevBiopsyDetail").ToString
                                                End If
                                                If IsDBNull(drRow("IsFuturebiopsy")) = False Then
                                                    ' The future-biopsy fields follow the same rule:
                                                    ' only "Y" shows them.
                                                    If drRow("IsFuturebiopsy") = "Y" Then
                                                        rbtnlbiopsy.SelectedValue = "Y"
                                                        RunScript("$('#tdbiopsydetail').show();", False)
                                                        RunScript("$('#tdcapfuture').show();", False)
                                                    Else
                                                        rbtnlbiopsy.SelectedValue = "N"
                                                        RunScript("$('#tdcapfuture').hide();", False)
                                                        RunScript("$('#tdbiopsydetail').hide();", False)
                                                    End If
                                                End If
                                                If IsDBNull(drRow("FutureBiopsyDet")) = False Then
                                                    txtBiopsyDetails.Value = drRow("FutureBiopsyDet").ToString
                                                End If
                                                If IsDBNull(drRow("Haematology")) = False Then
                                                    txtHaematology.Value = drRow("Haematology").ToString
                                                End If
                                                If IsDBNull(drRow("Comments")) = False Then
                                                    txtothers.Value = drRow("Comments").ToString
                                                End If
                                                If IsDBNull(drRow("Datetime")) = False Then
                                                    ' Datetime is assigned to a String, so the parse
                                                    ' below works on the value's text form.
                                                    strDateTime = drRow("Datetime")

                                                    ' The stored time is 24-hour and is shown as 12-hour
                                                    ' with AM/PM in the invariant culture, so 14:30:00
                                                    ' shows as 02:30 PM. If the text does not parse,
                                                    ' txtDatetime keeps its earlier value.
                                                    If GF.ConvertToDate(strDateTime, RequestDateTime, "dd/MM/yyyy HH:mm:ss") = True Then

                                                        txtDatetime.Value = RequestDateTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                                                    End If
                                                End If
                                            Next
                                        Else
                                            ' LoadPathologyrequestForm clears the form, fills it
                                            ' from the stored request, and rewrites txtDiagnosis
                                            ' from showDiagnosis.
                                            LoadPathologyrequestForm(hidProcedureCode.Value, showDiagnosis)
                                        End If
                                    Else
                                        ' No in-memory request matches this code and serial, so
                                        ' the stored request is loaded instead.
                                        LoadPathologyrequestForm(hidProcedureCode.Value, showDiagnosis)
                                    End If

                                Else
                                    ' An empty _dtPathology falls back to the stored request as
                                    ' well.
                                    LoadPathologyrequestForm(hidProcedureCode.Value, showDiagnosis)
                                End If
                            Else
                                LoadPathologyrequestForm(hidProcedureCode.Value, showDiagnosis)
                            End If
                            ' The overlay and pathology panel are shown only once, for the clicked
                            ' row.
                            RunScript("$('#divOverlayAdvice').show();", False)
                            RunScript("$('#divPathologyExam').show();", False)
                            ' Adjustpathology is registered here even when
                            ' LoadPathologyrequestForm has already registered it.
                            RunScript("Adjustpathology();", False)
                        End If
                    Next
                    ' Only setDatePicker is registered for this command. setminimumDate is not,
                    ' and the grid is not rebound.
                    RunScript("setDatePicker();", False)
                ' Shows the clicked row's checklist without rebuilding the grid. The totals are
                ' not zeroed, and the posted row values stay as they are.
                Case "RADCHECKLIST"
                    ' JavaScriptStringEncode escapes the item description, so a quote in it cannot
                    ' end the single-quoted string in the script.
                    RunScript("$('#divOverlayAdvice').show();$('.lblCheclistHead').text('Checklist for " + System.Web.HttpUtility.JavaScriptStringEncode(CType(grdItem.Rows(currentRow.RowIndex).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText.Trim()) + "')", False)
                    ' ClientID gives the rendered id of this row's checklist div, so only the
                    ' clicked row's checklist is shown, not every row's.
                    RunScript("$('#" & grdItem.Rows(currentRow.RowIndex).FindControl("divRadChecklist").ClientID & "').show();", False)
                    RunScript("Adjustpathology();", False)
                    ' A control with Visible set to False is not rendered, so the show() script
                    ' only finds the checklist once this is set. The script runs in the browser
                    ' after render, so setting it after registering the script still works.
                    CType(grdItem.Rows(currentRow.RowIndex).FindControl("divRadChecklist"), HtmlControls.HtmlGenericControl).Visible = True
                    ' The date pickers are set up again, as for the form command.
                    RunScript("setDatePicker();", False)



            End Select
            ' Runs after every command, including the form and checklist ones. A command name not
            ' listed skips the Select and only reaches this line.
            CheckCreditLimit()
            ' The dictation indicator is hidden only when CheckCreditLimit returns. If that call
            ' throws, the catch runs instead.
            RunScript(" $('#divDictIndicator').hide();", False)
        Catch ex As Exception
            ' Every failure, whatever the command, is logged with the method name and raw URL and
            ' shown with the same add/remove message. Totals zeroed before the failure stay at
            ' zero, and pathology requests already removed stay removed.
            GF.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add/Remove Item');", False)
        End Try

    End Sub


End Class
