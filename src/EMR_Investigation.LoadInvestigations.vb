' Loads the investigation orders for the EMR investigation page and adjusts the page to match,
' mostly by queuing jQuery snippets through RunScript. Inpatient and discharge requests (OPIP "IP"
' or "DS") are gated on discharge status and bind the discharge investigations. All other requests
' parse the visit date, fetch the outpatient consultation, enforce the diagnosis rules held in
' ViewState, and bind that consultation's investigations along with draft state, amount totals and
' priority. Both paths that finish normally then run CheckCreditLimit and CheckRemarksrequired.
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Core.InvestigationDto
Imports System
Imports System.IO
Imports System.Web
Imports System.Web.UI.Page


Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class EMR_Investigation
    Inherits Page


    ''' <summary>
    ''' Returns False when the discharge gate blocks entry, when the visit date is invalid, or when
    ''' any exception occurs, and True otherwise. A failed diagnosis rule does not return False; it
    ''' only disables controls and loading continues.
    ''' </summary>
    Private Function LoadInvestigations() As Boolean


        Dim ObjInves As New InvestigationBLL

        Dim visitDate As DateTime


        Dim objOpConsultDto As New OpConsultDto
        Dim objOpConsultBLL As New OpConsultBLL
        Dim objDiagBLL As New DiagnosisBLL


        Dim objgen = New GenFunction
        Dim dt As New DataTable
        Dim dtDiag As New DataTable
        Try
            If Request("OPIP") = "IP" Or Request("OPIP") = "DS" Then

                Dim objIPDischargeBLL As New IPDischargeBLL
                ' A non-empty status from CheckDischarge re-enables the form. An empty status
                ' disables it and returns before anything is bound, so the grid keeps its previous
                ' content and the closing checks are skipped.
                Dim chksts As String = objIPDischargeBLL.CheckDischarge(Request("IPNo"))
                If chksts <> "" Then
                    RunScript("$('input, select,  textarea, #btnPrint, #btnSave').removeAttr('disabled');", True)

                Else
                    RunScript("ShowError('Warning','Entry allowed only after patient discharge.');", False)
                    RunScript("$('input, select,  textarea, #btnPrint, #btnSave').attr('disabled','disabled');", True)
                    Return False
                End If
                dt = ObjInves.LoadDischargeInvgst(Request("IPNo"), Request("DoCode"))

                ' When a column with a DefaultValue is added to a table that already has rows,
                ' those rows take the default, so every loaded row is marked "Saved".
                Dim filterCol As New DataColumn
                filterCol.ColumnName = "Status"
                filterCol.DefaultValue = "Saved"
                dt.Columns.Add(filterCol)
                grdItem.DataSource = dt
                grdItem.DataBind()

                ' The other-investigations box is not filled in this branch, so this test uses
                ' whatever value the control already holds.
                If dt.Rows.Count > 0 Or txtOtherInvgst.Value.Trim <> "" Then


                    btnShowPrint.Disabled = False
                    btnEmailReq.Disabled = False

                End If


            Else
                ' A visit date that does not parse as dd/MM/yyyy stops the load. The parsed
                ' visitDate is not read anywhere later in this method.
                If Not objgen.ConvertToDate(Request("VisitDate"), visitDate, "dd/MM/yyyy") Then

                    RunScript("ShowError('Error','Failed to Load Investigation. Invalid Visit Date.');", False)


                    Return False
                End If
                objOpConsultDto = objOpConsultBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")

                ' The key is kept in a hidden field so that client script and later postbacks can
                ' refer to the consultation.
                hdnOpnKey.Value = objOpConsultDto.OpnKey
                ' A non-empty eAuthID locks the form. The second script must run after the first,
                ' because it shows and re-enables the cancel button that the first one just
                ' disabled.
                If objOpConsultDto.eAuthID.Trim <> "" Then

                    RunScript("   $('input, select,  textarea, #btnPrint, #btnSave').attr('disabled','disabled'); ", True)
                    RunScript("$('#btSave').hide();$('#btCanceleAuth').show();$('#btCanceleAuth').removeAttr('disabled');", True)
                End If
                ' An OpnKey of zero or less means no consultation row was found. The Else branch
                ' then applies only the diagnosis rules and binds an empty table.
                If objOpConsultDto.OpnKey > 0 Then


                    ' Which rule applies: both flags "Y" outside the Approval page requires both
                    ' diagnoses. Otherwise a DoctDiagMust of "Y" requires the principal diagnosis,
                    ' so on the Approval page with both flags set only the principal check runs.
                    ' Otherwise an OtherDiagMust of "Y" requires the other diagnosis.
                    If ViewState("DoctDiagMust") = "Y" And ViewState("OtherDiagMust") = "Y" And Request("Page") <> "Approval" Then
                        dtDiag = objDiagBLL.LoadDiagnosis(Request("pt_no"), objOpConsultDto.OpnKey, "", "EMRPRESC")

                        ' Rows with ICD_LEVEL=1 count as the principal diagnosis. A failed rule
                        ' shows a warning and disables inputs but does not stop loading.
                        If dtDiag.Select("ICD_LEVEL=1").Count = 0 Or objOpConsultDto.OtherDiagnosis = "" Then

                            RunScript("ShowError('Warning','Investigation not allowed without  principal diagnosis and other diagnosis');", True)

                            RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                        End If
                    Else
                        If ViewState("DoctDiagMust") = "Y" Then

                            dtDiag = objDiagBLL.LoadDiagnosis(Request("pt_no"), objOpConsultDto.OpnKey, "", "EMRPRESC")

                            If dtDiag.Select("ICD_LEVEL=1").Count = 0 Then

                                RunScript("ShowError('Warning','Investigation not allowed without  principal diagnosis.');", True)

                                RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                            End If
                        Else
                            If ViewState("OtherDiagMust") = "Y" Then
                                If objOpConsultDto.OtherDiagnosis = "" Then

                                    RunScript("ShowError('Warning','Investigation not allowed without  other  diagnosis.');", True)

                                    RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                                End If
                            End If
                        End If
                    End If
                    ' This mirrors the discharge branch: the loaded rows are marked "Saved" by the
                    ' column default.
                    dt = ObjInves.LoadInvestigations(objOpConsultDto.OpnKey, InvestigationDto.InvestigationType.None, Request("DoCode"), Request("OrderFrom"))
                    Dim filterCol As New DataColumn
                    filterCol.ColumnName = "Status"
                    filterCol.DefaultValue = "Saved"
                    dt.Columns.Add(filterCol)
                    txtComment.Value = objOpConsultDto.DoctorsComment

                    txtOtherInvgst.Value = objOpConsultDto.OtherInvgst


                    ' The lab dropdown follows the first row's lab code. A null code leaves the
                    ' dropdown and the lab email untouched.
                    If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("LB_CODE")) Then
                        cmbLab.SelectedValue = dt.Rows(0)("LB_CODE")


                        If hdnExtLabRequest.Value = "Y" Then
                            Dim dtexLbl As New DataTable
                            dtexLbl = ObjInves.GetExternalLab(dt.Rows(0)("LB_CODE"))
                            If dtexLbl.Rows.Count > 0 Then

                                ' The email is JavaScript-string-encoded because it is placed
                                ' inside single-quoted literals in the script below.
                                Dim labEmail As String = HttpUtility.JavaScriptStringEncode(dtexLbl.Rows(0)("LBC_EMAIL").ToString)
                                RunScript("$('#txtLabmailID').val('" & labEmail & "');$('#txtLabmailID').attr('data-email','" & labEmail & "');", True)

                            Else
                                RunScript("$('#txtLabmailID').val('');$('#txtLabmailID').attr('data-email','');", True)
                            End If
                        End If
                    End If
                    ' Handling DRAFT here
                    hdnPrevDraft.Value = "N"
                    If dt.Rows.Count > 0 Then
                        If dt.Select("OPC_DRAFT='Y'", "").Length > 0 Then
                            RunScript("$('#background').show();$('#divItemSelection').addClass('clsDraft');$('#btnEmailReq,#btnShowPrint').hide();", True)
                            hdnPrevDraft.Value = "Y"
                        Else
                            RunScript("$('#background,#btnDraft').hide();$('#divItemSelection').removeClass('clsDraft');$('#btnEmailReq,#btnShowPrint').show();", True)

                        End If
                    Else
                        RunScript("$('#btnDraft').show();$('#divItemSelection').removeClass('clsDraft');", True)
                    End If


                    ' A Type value that is non-numeric or zero gives Val = 0, so these totals are
                    ' skipped. Compute returns DBNull when no row matches, and `& ""` turns that
                    ' into "", which Val reads as 0. Example: with Type=2, a Type 1 row worth 100
                    ' unbilled and a Type 3 row worth 50 billed give 100 unbilled and 50 billed.
                    If Val(Request("Type")) > 0 Then

                        txtUnbAmtOther.Value = Val(dt.Compute("sum(Value)", "Type<>" & Val(Request("Type")) & " and Billed='N'") & "")
                        txtBilledAmtOther.Value = Val(dt.Compute("sum(Value)", "Type<>" & Val(Request("Type")) & " and Billed='Y'") & "")
                        txtSchemeAmtOther.Value = Val(dt.Compute("sum(Value)", "Type<>" & Val(Request("Type")) & " and Scheme='I' and ExcludeCreditLimit='N'") & "")

                    End If
                    ' dts refers to the same DataTable object as dt, so the grid is bound to the
                    ' unsorted rows.
                    Dim dts As DataTable
                    dts = dt

                    ' The amount labels start at zero, formatted with the number of decimals in
                    ' _decimalCount.
                    lblUnbilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    lblBilledAmt.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    txtSchemeAmount.Value = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    grdItem.DataSource = dts
                    grdItem.DataBind()
                    Dim ProCount As String = dts.Rows.Count


                    RunScript("$('#lblProCount').text('" & ProCount & "');", True)
                    ' dt is replaced by a copy sorted on PRslno, while dts and the grid keep the
                    ' original order.
                    Dim dv As New DataView(dt)
                    dv.Sort = "PRslno"


                    dt = dv.ToTable()
                    ' This is the index of the last row after sorting, which is the row with the
                    ' highest PRslno.
                    Dim dtrowcount As Integer = (dts.Rows.Count - 1)

                    If dts.Rows.Count > 0 Then


                        btnShowPrint.Disabled = False
                        btnEmailReq.Disabled = False

                        RunScript("$('#btnShowPrint,#btnEmailReq').removeAttr('disabled');", True)

                        ' Priority "L" selects index 0 and "H" selects index 1. A null or any
                        ' other value leaves the selection as it was.
                        If IIf(IsDBNull(dt.Rows(dtrowcount).Item("Priority")), "", dt.Rows(dtrowcount).Item("Priority")) = "L" Then
                            dpSelect.SelectedIndex = 0
                        ElseIf IIf(IsDBNull(dt.Rows(dtrowcount).Item("Priority")), "", dt.Rows(dtrowcount).Item("Priority")) = "H" Then
                            dpSelect.SelectedIndex = 1
                        End If
                    Else

                        RunScript("$('#btnShowPrint,#btnEmailReq').attr('disabled','disabled');", True)
                        ' With no rows of its own, the grand totals are just the other-type
                        ' amounts computed above.
                        lblTotalUnbilledAmt.Text = FormatNumber(CDbl(txtUnbAmtOther.Value), Convert.ToInt32(_decimalCount))
                        lblTotalBilledAmt.Text = FormatNumber(CDbl(txtBilledAmtOther.Value), Convert.ToInt32(_decimalCount))

                        ' An empty scheme amount is set to "0" so that CDbl below receives a
                        ' number.
                        If txtSchemeAmtOther.Value.Trim = "" Then
                            txtSchemeAmtOther.Value = "0"
                        End If

                        txtTotalSchemeAmount.Value = FormatNumber(CDbl(txtSchemeAmtOther.Value), Convert.ToInt32(_decimalCount))

                    End If
                    ' Free-text other investigations alone are enough to allow printing and
                    ' emailing, even when the grid is empty.
                    If txtOtherInvgst.Value.Trim <> "" Then

                        btnShowPrint.Disabled = False
                        btnEmailReq.Disabled = False
                        RunScript("$('#btnShowPrint,#btnEmailReq').removeAttr('disabled');", True)
                    End If
                Else

                    If ViewState("DoctDiagMust") = "Y" And ViewState("OtherDiagMust") = "Y" And Request("Page") <> "Approval" Then
                        dtDiag = objDiagBLL.LoadDiagnosis(Request("pt_no"), objOpConsultDto.OpnKey, "", "EMRPRESC")

                        If dtDiag.Select("ICD_LEVEL=1").Count = 0 Or objOpConsultDto.OtherDiagnosis = "" Then

                            RunScript("ShowError('Warning','Investigation not allowed without  principal diagnosis and other diagnosis');", True)

                            RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                        End If
                    Else
                        If ViewState("DoctDiagMust") = "Y" Then

                            dtDiag = objDiagBLL.LoadDiagnosis(Request("pt_no"), objOpConsultDto.OpnKey, "", "EMRPRESC")

                            If dtDiag.Select("ICD_LEVEL=1").Count = 0 Then

                                RunScript("ShowError('Warning','Investigation not allowed without  principal diagnosis.');", True)

                                RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                            End If
                        Else
                            If ViewState("OtherDiagMust") = "Y" Then
                                If objOpConsultDto.OtherDiagnosis = "" Then

                                    RunScript("ShowError('Warning','Investigation not allowed without  other  diagnosis.');", True)

                                    RunScript("$('input, select,  textarea, #btnShowPrint,#btnEmailReq, #btnRepeatAll,#btnRepeatSelected,#btnPrevious,#btnPrescTemplate').attr('disabled','disabled');", True)

                                End If
                            End If
                        End If
                    End If
                    ' On this path dt is still the empty DataTable created at the top of the
                    ' method, so the grid is cleared.
                    grdItem.DataSource = dt
                    grdItem.DataBind()
                End If
            End If
            ' Only loads that reach this point run these checks. Every early return skips them.
            CheckCreditLimit()
            CheckRemarksrequired()
            Return True
        Catch ex As Exception

            ' The log entry records the method name, the exception message and the raw request
            ' URL. The user sees only a generic error.
            objgen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & _
                                   "Exception: " & ex.Message & _
                                   " Exception Path : " & HttpContext.Current.Request.RawUrl(), ex, "", "")
            RunScript("ShowError('Error','Failed to Load Investigation');", False)
            Return False
        Finally
            ' The Finally block runs on every exit, including the early returns. By this point dt
            ' may be the sorted copy made from the view rather than the table that was bound to
            ' the grid.
            dt.Dispose()
        End Try
    End Function


End Class
