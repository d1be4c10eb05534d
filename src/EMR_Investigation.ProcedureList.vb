' Fills the item-selection grid with investigation items of the type picked in rbtnlType. For "IP"
' or "DS" requests it asks InvestigationBLL.GetItems for inpatient items. Otherwise it first reads
' the outpatient visit to get insurance, scheme and, when enabled, the ICD codes diagnosed in the
' current consultation, and passes those into the same query. The search button, the display-all
' checkbox and grid paging all rebuild the list through LoadItems. DataBound then moves the header
' and pager rows into thead and tfoot sections.
Imports System.Web.UI
Imports CylazaUtils
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web

Partial Public Class EMR_Investigation
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Returns True once the grid is bound. On any exception it logs, shows a client error and
    ''' returns False, though none of the callers here check the result.
    ''' </summary>
    Private Function LoadItems(ByVal InvType As InvestigationDto.InvestigationType) As Boolean
        Try
            Dim itemBll As New InvestigationBLL()
            Dim VD As New VisitDto()
            Dim vstBll As New VisitBLL()
            Dim insBll As New InsuranceBLL()
            Dim insD As New InsuranceDto()
            Dim data As New DataTable
            Dim schemeCode As String = ""
            Dim blnSchemeOnly As Boolean = False
            Dim blnInsured As Boolean = False
            Dim ShowSecondaryDesc As String = "N"
            Dim objSettingBLL As New SettingsBLL
            Dim loadDiagnosis As Boolean = False

            Dim dtDiagnosis As New DataTable
            Dim lstICD As List(Of String)

            Dim LoadDeptWisePrcdAndMedc As Boolean = False


            ' Doctor settings give three switches. One filters items by the visit's ICD codes, one
            ' makes display-all load department-wise items, and one is a secondary-description
            ' flag copied into a hidden field for client use.
            loadDiagnosis = objSettingBLL.GetDoctorSettings(Request.Item("docode")).ShowProcViaICD
            LoadDeptWisePrcdAndMedc = objSettingBLL.GetDoctorSettings(Request.Item("docode")).LoadDeptWisePrcdAndMedc

            ShowSecondaryDesc = objSettingBLL.GetDoctorSettings(Request.Item("Docode")).ShowSecondaryDesc
            hdnShowDesc.Value = ShowSecondaryDesc
            ' The "IP" and "DS" path passes no scheme, insurance or ICD list, uses "I" as the type
            ' code, and hides the credit-limit label and caption.
            If Request.Item("OPIP") = "IP" Or Request.Item("OPIP") = "DS" Then

                lblMaxCreditLimit.Visible = False
                capMaxcreditLimit.Visible = False
                ' The third GetItems argument is True only when display-all is unchecked. The
                ' ninth is True only when display-all is checked and the department-wise setting
                ' is on, so only three argument combinations occur.
                If chkDispAll.Checked = False Then
                    data = itemBll.GetItems(InvType, Request.Item("DoCode"), True, "", False, txtSearch.Value, False, "I", False, "", Nothing)
                Else
                    If LoadDeptWisePrcdAndMedc Then
                        data = itemBll.GetItems(InvType, Request.Item("DoCode"), False, "", False, txtSearch.Value, False, "I", True, "", Nothing)
                    Else
                        data = itemBll.GetItems(InvType, Request.Item("DoCode"), False, "", False, txtSearch.Value, False, "I", False, "", Nothing)
                    End If
                End If
            Else
                VD = vstBll.GetVisit(Request.Item("VisitNo"), Request.Item("Pt_no"), Request.Item("DoCode"), "")
                ' An insured visit stores its insurance number for later queries and shows the
                ' outpatient maximum limit. A _decimalCount of 2 formats the limit with two
                ' decimal places.
                If VD.InsuranceNo.Length > 0 Then
                    HdnInsSlNo.Value = VD.InsuranceNo
                    blnInsured = True
                    insD = insBll.GetInsurancesByInsSlNo(VD.InsuranceNo)
                    lblMaxCreditLimit.Text = FormatNumber(insD.MaxLimit_OP, Convert.ToInt32(_decimalCount))
                Else
                    ' Without insurance the limit shows as zero, formatted the same way, and the
                    ' limit div is hidden on the client.
                    blnInsured = False
                    lblMaxCreditLimit.Text = FormatNumber(0, Convert.ToInt32(_decimalCount))
                    RunScript("$('#MaxLimitDiv').hide();", True)
                End If
                blnSchemeOnly = chkSchemeOnly.Checked
                ' A visit scheme sets which filter icon is shown, depending on the scheme-only
                ' checkbox, and is kept in hidden fields. With no scheme, an empty code is sent to
                ' GetItems.
                If String.IsNullOrEmpty(VD.SchemeCode) = False Then
                    If blnSchemeOnly Then

                        RunScript("$('#ImgInsuredFilterShow').show();$('#ImgInsuredFilterHide').hide();", True)
                    Else
                        RunScript("$('#ImgInsuredFilterHide').show();$('#ImgInsuredFilterShow').hide();", True)
                    End If
                    hdnInSchemeCheck.Value = VD.SchemeCode
                    schemeCode = VD.SchemeCode
                    hdnSchemeCode.Value = schemeCode

                Else
                    hdnInSchemeCheck.Value = ""
                    schemeCode = ""
                End If
                ' The list is created even when diagnosis loading is off, so outpatient queries
                ' get an empty list where inpatient queries get Nothing.
                lstICD = New List(Of String)
                'to load diagnosis and check for mapped diagnosis
                If loadDiagnosis Then
                    Dim opConsultDto = New OpConsultDto
                    Dim OPCBLL = New OpConsultBLL
                    Dim DiagnoseBLL As New DiagnosisBLL
                    Dim drFilterByOPN() As DataRow
                    Dim drFilteredDiagnosis As DataRow
                    opConsultDto = OPCBLL.GetOpConsultation(Request.Item("VisitNo"), Request.Item("pt_no"), Request.Item("DoCode"), "N")

                    dtDiagnosis = DiagnoseBLL.LoadDiagnosis(Request.Item("pt_no"), 0, Request.Item("DoCode"), "")

                    ' Diagnoses are narrowed to the current consultation's OpnKey and sorted by
                    ' ICD_LEVEL ascending, so codes are added lowest level first.
                    If dtDiagnosis.Select("OPN_KEY=" & opConsultDto.OpnKey, "ICD_LEVEL asc").Count > 0 Then
                        drFilterByOPN = dtDiagnosis.Select("OPN_KEY=" & opConsultDto.OpnKey, "ICD_LEVEL asc")
                        For Each drFilteredDiagnosis In drFilterByOPN
                            lstICD.Add(drFilteredDiagnosis("ICD_CODE"))
                        Next
                    End If
                End If
                ' This is the same three-way choice as the inpatient path, but it adds the scheme,
                ' insured flag, scheme-only filter, "O" type code, stored insurance number and ICD
                ' list.
                If chkDispAll.Checked = False Then
                    data = itemBll.GetItems(InvType, Request.Item("DoCode"), True, schemeCode, blnInsured, txtSearch.Value, blnSchemeOnly, "O", False, HdnInsSlNo.Value, lstICD)
                Else

                    If LoadDeptWisePrcdAndMedc Then
                        data = itemBll.GetItems(InvType, Request.Item("DoCode"), False, schemeCode, blnInsured, txtSearch.Value, blnSchemeOnly, "O", True, HdnInsSlNo.Value, lstICD)
                    Else
                        data = itemBll.GetItems(InvType, Request.Item("DoCode"), False, schemeCode, blnInsured, txtSearch.Value, blnSchemeOnly, "O", False, HdnInsSlNo.Value, lstICD)
                    End If
                End If
            End If
            ' The bind uses whatever PageIndex is already set, which is why the paging handler
            ' sets it before calling LoadItems.
            grdItemSelection.DataSource = data
            grdItemSelection.DataBind()
            RunScript("setDatePicker();", False)
            Return True
        Catch ex As Exception
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " & Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Procedure List.');", False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Val turns the selected radio value into a number for the investigation type; an empty value
    ''' yields 0.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        Try
            Call LoadItems(Val(rbtnlType.SelectedValue))
            ' After a search the date pickers are set up again and the cursor is moved to the end
            ' of the search text.
            RunScript("setDatePicker();MoveCursorToSearchTextEnd();", False)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub chkDispAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkDispAll.CheckedChanged
        Call LoadItems(Val(rbtnlType.SelectedValue))
    End Sub

    ''' <summary>
    ''' Setting TableSection makes the grid render its header in thead and its bottom pager in
    ''' tfoot. UseAccessibleHeader renders header cells as th.
    ''' </summary>
    Protected Sub grdItemSelection_DataBound(sender As Object, e As EventArgs) Handles grdItemSelection.DataBound
        Try
            grdItemSelection.UseAccessibleHeader = True
            If (Not IsNothing(grdItemSelection.HeaderRow)) Then grdItemSelection.HeaderRow.TableSection = TableRowSection.TableHeader
            If (Not IsNothing(grdItemSelection.TopPagerRow)) Then grdItemSelection.TopPagerRow.TableSection = TableRowSection.TableHeader
            If (Not IsNothing(grdItemSelection.BottomPagerRow)) Then grdItemSelection.BottomPagerRow.TableSection = TableRowSection.TableFooter
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The new page index must be set before rebinding, or the grid would show the old page.
    ''' </summary>
    Protected Sub grdItemSelection_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grdItemSelection.PageIndexChanging
        Try
            grdItemSelection.PageIndex = e.NewPageIndex
            Call LoadItems(Val(rbtnlType.SelectedValue))
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
