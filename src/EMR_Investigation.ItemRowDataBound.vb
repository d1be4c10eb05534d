' Sets up each data row of the item grid as it binds. It shows or hides columns based on request
' values. It locks a row's inputs according to its insurance, approval and billing status, and
' turns stored Y/N codes into checkbox states and status icons. The same handler keeps page-level
' running totals: it adds each row's quantity times rate into the billed or unbilled amount and,
' for insurance rows, into the scheme amount, then refreshes the grand-total fields. The running
' labels carry over from row to row, so the totals shown after binding reflect every row that
' bound before them. Errors are logged and shown in the browser, and the grid goes on binding
' later rows.
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Web.UI.WebFormsUtilities
Imports WebGui = Cylaza.Sysatro.CAS.Web.Support.Gui

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

#Region "Events"

    ''' <summary>
    ''' Fires for every grid row, including header and footer. Only data rows get the row setup
    ''' below.
    ''' </summary>
    Protected Sub grdItem_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdItem.RowDataBound
        Try
            ' Every control below is found by name with FindControl and cast directly. If the row
            ' template lacks any named control, the cast or access throws and that row's remaining
            ' setup falls to the catch.
            If e.Row.RowType = DataControlRowType.DataRow Then


                ' Column visibility applies to the whole grid, so each row repeats the same
                ' decision. Column 8 stays shown only when the hidden flag is exactly "Y".
                If hdnToothNoEntry.Value = "Y" Then
                Else
                    grdItem.Columns(8).Visible = False
                End If

                ' Column 13 is hidden for IP and DS requests. Any other OPIP value, or none,
                ' leaves the column as the markup defines it.
                If Request("OPIP") = "IP" Or Request("OPIP") = "DS" Then
                    grdItem.Columns(13).Visible = False
                End If

                Dim hdnStatus As HtmlInputHidden
                hdnStatus = CType(e.Row.FindControl("hdnStatus"), HtmlInputHidden)
                ' A removed row is hidden but not skipped. Its controls are still configured, and
                ' the totals step below still refreshes the page totals without adding this row's
                ' own amount.
                If hdnStatus.Value = "Removed" Then
                    e.Row.Visible = False
                End If

                Dim hdnFutureRequest As HtmlInputHidden
                Dim txtFutureDate As HtmlInputText
                Dim hdnReqestedDate As HtmlInputHidden
                Dim FutDate As DateTime
                Dim ReqDate As DateTime
                Dim objGenF As New GenFunction

                hdnFutureRequest = CType(e.Row.FindControl("hdnFutureRequest"), HtmlInputHidden)


                txtFutureDate = CType(e.Row.FindControl("txtfuturedate"), HtmlInputText)
                ' Both values are parsed with the same dd/MM/yyyy pattern, so the check below
                ' compares dates rather than raw text.
                objGenF.ConvertToDate(txtFutureDate.Value, FutDate, "dd/MM/yyyy")

                hdnReqestedDate = CType(e.Row.FindControl("hdnReqestedDate"), HtmlInputHidden)

                objGenF.ConvertToDate(hdnReqestedDate.Value, ReqDate, "dd/MM/yyyy")

                ' The future-date box is shown and the green icon used only when the row is
                ' flagged "true" as a future request and the chosen date differs from the
                ' requested date. Equal dates, or any other flag value, take the hidden path.
                If hdnFutureRequest.Value = "true" AndAlso FutDate <> ReqDate Then
                    txtFutureDate.Visible = True
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).ImageUrl = "../Img/GreenLetters.png"
                Else
                    ' The box is hidden with CSS rather than Visible, so it still renders in the
                    ' page. Its value is cleared so no stale date stays in it.
                    txtFutureDate.Style.Add("display", "none")
                    CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Value = ""
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).ImageUrl = "../Img/Letters.png"
                End If

                ' The priority list is set from the trimmed stored code, so that code must match
                ' one of the list's item values.
                CType(e.Row.FindControl("cmbPriority"), DropDownList).SelectedValue = CType(e.Row.FindControl("hidProcedurePriority"), HtmlInputHidden).Value.Trim

                Dim pdCode As String = CType(e.Row.FindControl("txtPdCode"), HtmlInputHidden).Value
                ' HoCode must be present in the session. If it is missing, ToString throws, and
                ' this row's remaining setup is skipped through the catch.
                Dim strHOCode As String = Session("HoCode").ToString().Trim()

                ' Rate editability is decided here first. INS orders always lock the rate;
                ' otherwise CheckNNullPdCode on the procedure code and HoCode decides, with True
                ' locking it. Later steps only ever lock the rate further, so this is the only
                ' place where it can be unlocked.
                If Request("OrderFrom") <> "INS" Then

                    If CheckNNullPdCode(pdCode, strHOCode) Then
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                    Else
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = False
                    End If
                Else
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True

                End If


                Dim txtQty As HtmlInputText
                Dim txtBilledStatus As HtmlInputHidden
                Dim rowBillingImage As HtmlImage
                Dim rowApprovalImage As HtmlImage
                Dim rowInsuranceImage As HtmlImage

                rowInsuranceImage = CType(e.Row.FindControl("imgInsurance"), HtmlImage)

                ' Scheme codes "I" and "Y" each show their own icon and tooltip and lock the rate.
                ' Any other code hides the icon and clears its source and tooltip.
                Select Case CType(e.Row.FindControl("txtScheme"), HtmlInputHidden).Value
                    Case "I"
                        rowInsuranceImage.Visible = True
                        rowInsuranceImage.Src = "../img/Umbrella.png"
                        rowInsuranceImage.Attributes.Item("title") = "Under Insurance"
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                    Case "Y"
                        rowInsuranceImage.Visible = True
                        rowInsuranceImage.Src = "../img/Scheme.png"
                        rowInsuranceImage.Attributes.Item("title") = "Under Scheme"
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                    Case Else
                        rowInsuranceImage.Visible = False
                        rowInsuranceImage.Src = ""
                        rowInsuranceImage.Attributes.Item("title") = ""
                End Select

                rowApprovalImage = CType(e.Row.FindControl("imgApproval"), HtmlImage)

                ' Approved, Sent and Rejected all freeze the row the same way: inputs disabled,
                ' future-request button disabled, remove button hidden and priority locked. They
                ' differ only in icon and tooltip. The "NotRequired", "NotApproved" and empty
                ' statuses leave the row editable. A status matching no case leaves the approval
                ' icon as the markup defines it.
                Select Case CType(e.Row.FindControl("txtApprovalStatus"), HtmlInputHidden).Value
                    Case "Approved"
                        CType(e.Row.FindControl("txtQty"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtTooth"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                        CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                        CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                        CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Disabled = True

                        rowApprovalImage.Visible = True
                        rowApprovalImage.Src = "../img/Approved.png"
                        rowApprovalImage.Attributes.Item("title") = "Approved"
                        CType(e.Row.FindControl("cmbPriority"), DropDownList).Enabled = False

                    Case "Sent"
                        CType(e.Row.FindControl("txtQty"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtTooth"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                        CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                        CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                        CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Disabled = True

                        rowApprovalImage.Visible = True
                        rowApprovalImage.Src = "../img/sent.png"
                        rowApprovalImage.Attributes.Item("title") = "Approval Request Sent"
                        ' Only the sent icon gets explicit 19 by 19 size attributes.
                        rowApprovalImage.Attributes.Item("width") = "19"
                        rowApprovalImage.Attributes.Item("height") = "19"
                        CType(e.Row.FindControl("cmbPriority"), DropDownList).Enabled = False


                    Case "NotRequired", "NotApproved", ""
                        ' The approval-required icon appears only when approval is flagged "Y" on
                        ' an insurance ("I") row. Scheme rows with the flag set show no icon.
                        If CType(e.Row.FindControl("txtApprovalRequired"), HtmlInputHidden).Value = "Y" And CType(e.Row.FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                            rowApprovalImage.Visible = True
                            rowApprovalImage.Src = "../img/ApprovalReq.png"
                            rowApprovalImage.Attributes.Item("title") = "Approval Required"
                        Else
                            rowApprovalImage.Visible = False
                            rowApprovalImage.Src = ""
                            rowApprovalImage.Attributes.Item("title") = ""
                        End If

                    Case "Rejected"
                        CType(e.Row.FindControl("txtQty"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtTooth"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                        CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                        CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                        CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                        CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Disabled = True

                        rowApprovalImage.Visible = True
                        rowApprovalImage.Src = "../img/Rejected.png"
                        rowApprovalImage.Attributes.Item("title") = "Rejected"
                        CType(e.Row.FindControl("cmbPriority"), DropDownList).Enabled = False

                End Select

                ' A billed row gets the same freeze as an approved row, on top of whatever the
                ' approval status already did. The billing icon is set only here, so unbilled rows
                ' keep its markup default.
                If CType(e.Row.FindControl("txtBilledStatus"), HtmlInputHidden).Value = "Y" Then
                    CType(e.Row.FindControl("txtQty"), HtmlInputText).Disabled = True
                    CType(e.Row.FindControl("txtTooth"), HtmlInputText).Disabled = True
                    CType(e.Row.FindControl("txtRate"), HtmlInputText).Disabled = True
                    CType(e.Row.FindControl("txtfuturedate"), HtmlInputText).Disabled = True
                    CType(e.Row.FindControl("btnfuturereq"), ImageButton).Enabled = False
                    CType(e.Row.FindControl("txtRemarks"), HtmlTextArea).Disabled = True
                    CType(e.Row.FindControl("btnRemove"), ImageButton).Visible = False
                    CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Disabled = True

                    rowBillingImage = CType(e.Row.FindControl("imgBillStatus"), HtmlImage)
                    rowBillingImage.Visible = True
                    rowBillingImage.Src = "../img/Billed.png"
                    rowBillingImage.Attributes.Item("title") = "Billed/Cancelled"
                    CType(e.Row.FindControl("cmbPriority"), DropDownList).Enabled = False
                End If


                txtQty = CType(e.Row.FindControl("txtQty"), HtmlInputText)
                txtBilledStatus = CType(e.Row.FindControl("txtBilledStatus"), HtmlInputHidden)

                Dim strExcludeLimit As String
                Dim dtCategDict As DataTable
                Dim bllCateg As BillingBLL
                strExcludeLimit = "N"

                hdnStatus = CType(e.Row.FindControl("hdnStatus"), HtmlInputHidden)

                ' Removed rows add nothing to the running amounts, but both branches end by
                ' rebuilding the three grand totals.
                If hdnStatus.Value <> "Removed" Then

                    ' The row amount is quantity times the sum of rate and per-unit tax, added to
                    ' the billed or unbilled running label. A blank label, rate or quantity is
                    ' first written back as "0", so CDbl gets a number; a blank rate or quantity
                    ' therefore shows as 0 after binding. Val turns a blank tax into 0. Example:
                    ' label 500, quantity 2, rate 150 and tax 10 give 500 + 2 × 160 = 820,
                    ' formatted to _decimalCount decimals.
                    If txtBilledStatus.Value = "Y" Then

                        Dim txtCheckRate As HtmlInputText
                        txtCheckRate = CType(e.Row.FindControl("txtRate"), HtmlInputText)

                        If lblBilledAmt.Text.Trim = "" Then lblBilledAmt.Text = "0"
                        If txtCheckRate.Value.Trim = "" Then txtCheckRate.Value = "0"
                        If txtQty.Value.Trim = "" Then txtQty.Value = "0"
                        lblBilledAmt.Text = FormatNumber(CDbl(lblBilledAmt.Text) + (CDbl(txtQty.Value) * (Val(txtCheckRate.Value) + Val(CType(e.Row.FindControl("hdnSelectedTaxAmount"), HtmlInputHidden).Value))), _decimalCount)
                    Else
                        Dim txtCheckRate As HtmlInputText
                        txtCheckRate = CType(e.Row.FindControl("txtRate"), HtmlInputText)

                        If lblUnbilledAmt.Text.Trim = "" Then lblUnbilledAmt.Text = "0"
                        If txtCheckRate.Value.Trim = "" Then txtCheckRate.Value = "0"
                        If txtQty.Value.Trim = "" Then txtQty.Value = "0"
                        lblUnbilledAmt.Text = FormatNumber(CDbl(lblUnbilledAmt.Text) + (CDbl(txtQty.Value) * (Val(txtCheckRate.Value) + Val(CType(e.Row.FindControl("hdnSelectedTaxAmount"), HtmlInputHidden).Value))), _decimalCount)

                    End If

                    ' For insurance rows the scheme amount grows by quantity times rate, with no
                    ' tax. For example, quantity 3 at rate 40 adds 120, unless the category lookup
                    ' below excludes the row.
                    If CType(e.Row.FindControl("txtScheme"), HtmlInputHidden).Value = "I" Then
                        Dim txtSchemeRate As HtmlInputText

                        txtSchemeRate = CType(e.Row.FindControl("txtRate"), HtmlInputText)

                        bllCateg = New BillingBLL()
                        ' strExcludeLimit goes back to "N" on every row. Only a returned
                        ' INC_EXCLUDELIMIT other than "N" keeps this row out of the insurance
                        ' amount. When no row is returned, the row is counted.
                        dtCategDict = bllCateg.GetCoperBasedOnCategory(HdnInsSlNo.Value, pdCode)
                        If dtCategDict.Rows.Count > 0 Then
                            ' The first returned row decides the exclusion; any further rows from
                            ' the lookup are ignored.
                            strExcludeLimit = dtCategDict.Rows(0)("INC_EXCLUDELIMIT")
                        End If

                        If strExcludeLimit = "N" Then

                            If txtSchemeAmount.Value.Trim = "" Then txtSchemeAmount.Value = "0"
                            txtSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmount.Value) + (CDbl(txtQty.Value) * CDbl(txtSchemeRate.Value)), _decimalCount)
                        End If

                    End If

                    ' Each grand total is the matching "other" field plus this grid's running
                    ' amount. For example, other unbilled 200 plus unbilled 820 shows 1020.
                    ' Because this runs on every row, the figures left after binding are those
                    ' computed on the last data row, which by then include all earlier rows.
                    If txtUnbAmtOther.Value.Trim = "" Then txtUnbAmtOther.Value = "0"
                    If lblUnbilledAmt.Text.Trim = "" Then lblUnbilledAmt.Text = "0"
                    lblTotalUnbilledAmt.Text = FormatNumber(CDbl(txtUnbAmtOther.Value) + CDbl(lblUnbilledAmt.Text), _decimalCount)

                    If txtBilledAmtOther.Value.Trim = "" Then txtBilledAmtOther.Value = "0"
                    If lblBilledAmt.Text.Trim = "" Then lblBilledAmt.Text = "0"
                    lblTotalBilledAmt.Text = FormatNumber(CDbl(txtBilledAmtOther.Value) + CDbl(lblBilledAmt.Text), _decimalCount)

                    If txtSchemeAmtOther.Value.Trim = "" Then txtSchemeAmtOther.Value = "0"
                    If txtSchemeAmount.Value.Trim = "" Then txtSchemeAmount.Value = "0"
                    txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value) + CDbl(txtSchemeAmount.Value), _decimalCount)


                Else

                    ' The same three totals are refreshed for removed rows, so a grid whose last
                    ' row is removed still shows up-to-date figures.
                    If txtUnbAmtOther.Value.Trim = "" Then txtUnbAmtOther.Value = "0"
                    If lblUnbilledAmt.Text.Trim = "" Then lblUnbilledAmt.Text = "0"
                    lblTotalUnbilledAmt.Text = FormatNumber(CDbl(txtUnbAmtOther.Value) + CDbl(lblUnbilledAmt.Text), _decimalCount)

                    If txtBilledAmtOther.Value.Trim = "" Then txtBilledAmtOther.Value = "0"
                    If lblBilledAmt.Text.Trim = "" Then lblBilledAmt.Text = "0"
                    lblTotalBilledAmt.Text = FormatNumber(CDbl(txtBilledAmtOther.Value) + CDbl(lblBilledAmt.Text), _decimalCount)

                    If txtSchemeAmtOther.Value.Trim = "" Then txtSchemeAmtOther.Value = "0"
                    If txtSchemeAmount.Value.Trim = "" Then txtSchemeAmount.Value = "0"
                    txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value) + CDbl(txtSchemeAmount.Value), _decimalCount)

                End If


                ' For INS orders, column 12 shows the approval-request checkbox on insurance rows.
                ' It is pre-checked when a request is already recorded or approval is required.
                ' Other rows hide the checkbox and reset their request flag to "N".
                If Request("OrderFrom") = "INS" Then
                    grdItem.Columns(12).Visible = True
                    Dim hdnScheme As HtmlInputHidden
                    Dim hdnApprovalRequired As HtmlInputHidden
                    hdnScheme = CType(e.Row.FindControl("txtScheme"), HtmlInputHidden)
                    hdnApprovalRequired = CType(e.Row.FindControl("txtApprovalRequired"), HtmlInputHidden)
                    If hdnScheme.Value = "I" Then
                        CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Visible = True
                        If CType(e.Row.FindControl("hdnApprReqRequest"), HtmlInputHidden).Value = "Y" Or hdnApprovalRequired.Value = "Y" Then
                            CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Checked = True
                        Else
                            CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Checked = False
                        End If
                    Else
                        CType(e.Row.FindControl("chkAppReq"), HtmlInputCheckBox).Visible = False
                        CType(e.Row.FindControl("hdnApprReqRequest"), HtmlInputHidden).Value = "N"
                    End If

                Else
                    grdItem.Columns(12).Visible = False
                End If

                'Populate checkbox values
                If CType(e.Row.FindControl("hdnPlain"), HtmlInputHidden).Value = "Y" Then
                    CType(e.Row.FindControl("chkPlainYes"), HtmlInputCheckBox).Checked = True
                ElseIf CType(e.Row.FindControl("hdnPlain"), HtmlInputHidden).Value = "N" Then
                    CType(e.Row.FindControl("chkPlainNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkPlainYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkPlainNo"), HtmlInputCheckBox).Checked = False
                End If

                ' The IV, rectal and oral contrast pairs follow the same rule as the plain pair.
                If CType(e.Row.FindControl("hdnIVContrast"), HtmlInputHidden).Value = "Y" Then
                    CType(e.Row.FindControl("chkIVContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf CType(e.Row.FindControl("hdnIVContrast"), HtmlInputHidden).Value = "N" Then
                    CType(e.Row.FindControl("chkIVContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkIVContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkIVContrastNo"), HtmlInputCheckBox).Checked = False
                End If

                If CType(e.Row.FindControl("hdnRectalContrast"), HtmlInputHidden).Value = "Y" Then
                    CType(e.Row.FindControl("chkRectalContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf CType(e.Row.FindControl("hdnRectalContrast"), HtmlInputHidden).Value = "N" Then
                    CType(e.Row.FindControl("chkRectalContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkRectalContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkRectalContrastNo"), HtmlInputCheckBox).Checked = False
                End If

                If CType(e.Row.FindControl("hdnOralContrast"), HtmlInputHidden).Value = "Y" Then
                    CType(e.Row.FindControl("chkOralContrastYes"), HtmlInputCheckBox).Checked = True
                ElseIf CType(e.Row.FindControl("hdnOralContrast"), HtmlInputHidden).Value = "N" Then
                    CType(e.Row.FindControl("chkOralContrastNo"), HtmlInputCheckBox).Checked = True
                Else
                    CType(e.Row.FindControl("chkOralContrastYes"), HtmlInputCheckBox).Checked = False
                    CType(e.Row.FindControl("chkOralContrastNo"), HtmlInputCheckBox).Checked = False
                End If

            End If

            ' Runs after every row, header and footer included. It is skipped when an exception
            ' occurs, because the catch does not repeat it.
            RunScript(" $('#divDictIndicator').hide();", False)

        Catch ex As Exception
            Dim gen As New GenFunction()
            ' The log entry records the handler name, the exception message and the raw request
            ' URL. The exception is not rethrown, so binding continues with the next row after the
            ' error script is sent.
            gen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message & " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to load Items');", False)
        End Try
    End Sub

#End Region

End Class
