Imports System.Configuration.ConfigurationManager
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.IO
Imports System.Net.Mail
Imports System.Web.UI

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page_Load runs in two layers: on every request it reads the hospital decimal count and
    ''' applies print rights, on the first request only it fills defaults, contacts and the item
    ''' grid, and then on every request it applies the response button, rate hiding, the
    ''' discharge-summary lock and rate editing. Any exception is logged and swallowed, so every
    ''' step after a failure is skipped and the page still renders.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objGenFun As New GenFunction
        Dim ObjBLL As New Cylaza.Mediware.CAS.Domain.CeedBLL
        Dim dt As New DataTable
        Dim docsettingsDto As New Cylaza.Mediware.CAS.Core.DoctorSettingsDto
        Dim OBllsettings As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim hospitalSettingsDto As New Cylaza.Mediware.CAS.Core.HospitalSettingsDto
        Try

            objGenFun.CheckSession()
            hospitalSettingsDto = OBllsettings.GetHospitalSettings()
            ' The decimal count goes into the field and into a hidden field so that server
            ' formatting and client script use the same precision; with a value of 2, the three
            ' zero totals below show two decimal places.
            _decimalCount = hospitalSettingsDto.HospitalDecimal
            hdnDecimalVal.Value = _decimalCount
            ' This check runs on postbacks too, so the print button is hidden on every render for
            ' a user without print rights.
            If CheckPrintRights() = False Then
                RunScript("$('#btnShowPrint').css('display', 'none');", True)
            End If
            If Page.IsPostBack = False Then

                lblUnbilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                lblBilledAmt.Text = FormatNumber(0, CInt(_decimalCount))
                txtTotalSchemeAmount.Value = FormatNumber(0, CInt(_decimalCount))

                ' Request.Item looks up query string keys without regard to case, so "docode" and
                ' "DoCode" throughout this method read the same doctor's settings.
                If OBllsettings.GetDoctorSettings(Request.Item("docode")).ShowAllInvgst Then
                    chkDispAll.Checked = True
                Else
                    chkDispAll.Checked = False
                End If

                DisableControls()
                ' Val returns 0 for a missing or non-numeric Type; a value that matches none of
                ' the cases in SetScreen loads no items and leaves the type selector unchanged.
                SetScreen(CType(Val(Request.Item("Type")), Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType))
                InitializeTable()
                docsettingsDto = OBllsettings.GetDoctorSettings(Request.Item("DoCode"))
                If docsettingsDto.ToothNoInvgst = "Y" Then
                    hdnToothNoEntry.Value = "Y"
                End If
                hospitalSettingsDto = OBllsettings.GetHospitalSettings()

                ' DiagnosisMust and DoctDiagMust both hold DoctorDiagMandatory. Because they are
                ' kept in ViewState, they survive postbacks without another settings lookup.
                ViewState.Item("DiagnosisMust") = docsettingsDto.DoctorDiagMandatory
                ViewState.Item("DoctDiagMust") = docsettingsDto.DoctorDiagMandatory
                ViewState.Item("OtherDiagMust") = docsettingsDto.OtherDiagMandatory

                hdnExtLabRequest.Value = docsettingsDto.ExternalLabRequest
                ' The lab list is bound only when the doctor's setting is "Y". The lab email is
                ' then prefilled from the first row returned.
                If docsettingsDto.ExternalLabRequest = "Y" Then
                    Dim objBllInvestigation As New Cylaza.Mediware.CAS.Domain.InvestigationBLL
                    Dim dtLab As New DataTable
                    dtLab = objBllInvestigation.GetExternalLab("")
                    cmbLab.DataSource = dtLab
                    cmbLab.DataTextField = "LBC_DESC"
                    cmbLab.DataValueField = "LB_CODE"
                    cmbLab.DataBind()
                    If dtLab.Rows.Count > 0 Then
                        ' JavaScriptStringEncode escapes quotes and backslashes so the value stays
                        ' inside the single-quoted script literal; data-email keeps a copy of the
                        ' loaded value next to the editable field.
                        Dim labEmail As String = HttpUtility.JavaScriptStringEncode(dtLab.Rows(0)("LBC_EMAIL").ToString)
                        RunScript("$('#txtLabmailID').val('" + labEmail + "');$('#txtLabmailID').attr('data-email','" + labEmail + "');", True)
                    Else
                        RunScript("$('#txtLabmailID').val('');$('#txtLabmailID').attr('data-email','');", True)
                    End If
                End If

                Dim dtAsam As New DataTable
                Dim bllAsam As New Cylaza.Mediware.CAS.Domain.BillingBLL
                ' The digital-print flag comes from the first row only; with no rows it stays
                ' empty, and the WhatsApp checkbox is then cleared below.
                dtAsam = bllAsam.GetAssameBillType(Session("HoCode"))
                If dtAsam.Rows.Count > 0 Then
                    hdnDigitalPrint.Value = dtAsam.Rows(0)("MHC_DIGITALBILL").ToString
                End If

                Dim objDtPat As New DataTable
                Dim objBllPatient As New Cylaza.Mediware.CAS.Domain.PatientBLL
                ' The patient is looked up by PT_NO alone. When no row is found, the email and
                ' mobile fields and their data attributes are cleared.
                objDtPat = objBllPatient.GetPatientById(Request("PT_NO"), "", "", "", "")
                If objDtPat.Rows.Count > 0 Then
                    Dim patEmail As String = HttpUtility.JavaScriptStringEncode(objDtPat.Rows(0)("PTC_EMAIL").ToString)
                    RunScript("$('#txtPatMailID').val('" + patEmail + "');$('#txtPatMailID').attr('data-email','" + patEmail + "');", True)
                    ' The mobile number is prefilled only when digital print is "Y"; otherwise the
                    ' WhatsApp option starts unchecked.
                    If hdnDigitalPrint.Value = "Y" Then
                        Dim patMobile As String = HttpUtility.JavaScriptStringEncode(objDtPat.Rows(0)("PTC_MOBILE").ToString)
                        RunScript("$('#txtMobileNo').val('" + patMobile + "');$('#txtMobileNo').attr('data-mobno','" + patMobile + "');", True)
                    Else
                        RunScript("$('#chkWhatsappToPatient').prop('checked',false);", True)
                    End If
                Else
                    RunScript("$('#txtPatMailID').val('');$('#txtPatMailID').attr('data-email','');$('#txtMobileNo').val('');$('#txtMobileNo').attr('data-mobno','');", True)
                End If

                LoadInvestigations()
                ' Assigning a Boolean to the hidden field stores the text "False".
                hdnICDProMapBool.Value = False

                If OBllsettings.GetDoctorSettings(Request.Item("docode")).ShowProcViaICD Then
                    hdnSetICDMapping.Value = "Y"
                    divLegendICDMap.Visible = True
                Else
                    hdnSetICDMapping.Value = "N"
                    divLegendICDMap.Visible = False
                End If

                ' Or evaluates both operands, so both settings are fetched even when the first is
                ' "Y". Either one being "Y" refreshes the parent window's lab-results panel.
                If OBllsettings.GetDoctorSettings(Request.Item("docode")).ShowLabResultsInRightPanel = "Y" Or OBllsettings.GetDoctorSettings(Request.Item("docode")).ShowVitalsInRightPanel = "Y" Then
                    RunScript("window.parent.$('#btnRefershLabResults').click();", False)
                End If
            Else
                ' On every postback, hdnChanged is set to "1" and the client rate toggle runs
                ' again.
                hdnChanged.Value = "1"
                objGenFun.RunScript(Me, "ShowHideGridItemRate();", False)
            End If

            hospitalSettingsDto = OBllsettings.GetHospitalSettings()
            Dim dtMulti As New DataTable
            Dim objBllHospital As New Cylaza.Mediware.CAS.Domain.HospitalBLL
            ' Flags that are DBNull default to "N". If no row comes back, EnableCeed and
            ' EnableWinsoft keep whatever they already held.
            dtMulti = objBllHospital.GetMultiHospital("", System.Web.HttpContext.Current.Session.Item("HoCode"))
            If dtMulti.Rows.Count > 0 Then
                EnableCeed = IIf(IsDBNull(dtMulti.Rows(0).Item("EnableCeed")), "N", dtMulti.Rows(0).Item("EnableCeed"))
                EnableWinsoft = IIf(IsDBNull(dtMulti.Rows(0).Item("Enablewinsoft")), "N", dtMulti.Rows(0).Item("Enablewinsoft"))
            End If
            ' The response button appears only when at least one of the three integrations is "Y",
            ' a stored response exists for the patient, doctor and visit, and the item grid has
            ' rows.
            If EnableCeed = "Y" Or hospitalSettingsDto.EnableEauth = "Y" Or EnableWinsoft = "Y" Then
                dt = ObjBLL.LoadResponse(Request("Pt_No"), Request("DoCode"), Request("VisitNo"))
                If dt.Rows.Count > 0 And grdItem.Rows.Count > 0 Then
                    objGenFun.RunScript(Me, "$('#btnCeed').css('display', '');", True)
                End If
            End If
            hdnRateHide.Value = "N"
            ' hdnRateHide is reset to "N" on each request, so it is "Y" only while the hospital
            ' setting currently asks for rates to be hidden.
            If hospitalSettingsDto.HideInvgstPrescRates = "Y" Then
                objGenFun.RunScript(Me, "$('.EMRInvgstRateHide').css('display', 'none');", True)
                objGenFun.RunScript(Me, "$('.RateHideColumnAdjust').css('padding-right', '5px');", True)
                hdnRateHide.Value = "Y"
            End If
            ' The insured filter icons stay hidden while hdnInSchemeCheck is empty.
            If String.IsNullOrEmpty(hdnInSchemeCheck.Value) Then
                RunScript("$('#ImgInsuredFilterHide').hide();$('#ImgInsuredFilterShow').hide();", True)
            End If
            objGenFun.RunScript(Me, "AdjustHeight();", False)
            ' The e-authorization check comes second, so its label wins when both flags are "Y".
            If EnableWinsoft = "Y" Then
                btnCeed.InnerText = "AVMERE Response"
            End If
            If hospitalSettingsDto.EnableEauth = "Y" Then
                btnCeed.InnerText = "DHPO Response"
            End If
            RunScript("setDatePicker();", False)

            ' In discharge-summary mode, another user holding the summary open causes a warning
            ' and a second DisableControls call. The user name is HTML-encoded and then
            ' script-encoded because it lands inside a quoted script argument.
            If Request.Item("OPIP") = "DS" Then
                Dim ObjBllIp As New Cylaza.Mediware.CAS.Domain.IPDischargeBLL()
                Dim objDs As New DataTable
                objDs = ObjBllIp.CheckDSOpenUser(Request.Item("Pt_No"), Request.Item("IPNO"), Request.Item("CvSlno"), "")
                If objDs.Rows.Count > 0 Then
                    If objDs.Rows(0).Item("USER_OPEN") <> HttpContext.Current.Session.Item("UserCode") Then
                        objGenFun.RunScript(Me, "ShowError('Warning','This Discharge Summary is already opened by " & HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(objDs.Rows(0).Item("UserName").ToString)) & " Cannot change until that user closed.');", True)
                        DisableControls()
                    End If
                End If
            End If

            ' Both branches run ShowHideGridItemRate; only the value left in hdnShowHideRateField
            ' differs between them.
            If OBllsettings.GetDoctorSettings(Request.Item("docode")).EnableProcRateEditing Then
                hdnShowHideRateField.Value = "Y"
                objGenFun.RunScript(Me, "ShowHideGridItemRate();", True)
            Else
                hdnShowHideRateField.Value = "N"
                objGenFun.RunScript(Me, "ShowHideGridItemRate();", True)
            End If
            ' This runs after the grid is loaded so that the approval column's visibility applies
            ' to the current grid.
            ApprovalReqdChangeRights()
            RunScript("ShowFilledDateFiledForGridItem();", False)
            SetPager()
        Catch ex As Exception
            ' The log entry records the method name, message and raw URL, and the exception is not
            ' rethrown.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Only when OrderFrom is "INS", grid column 12 is shown if the user's menu data contains an
    ''' ORDERAPPROVAL row and hidden otherwise. The index is fixed, so reordering the grid's columns
    ''' changes which column this affects. Both paths return an empty string.
    ''' </summary>
    Private Function ApprovalReqdChangeRights() As String
        Try
            If Request.Item("OrderFrom") = "INS" Then
                Dim objBllColumn As New Cylaza.Mediware.CAS.Domain.MenuBLL
                Dim dtColumn As DataTable = objBllColumn.GetUserMenuData(Session("hoCode"), Session("UserCode"), Session("UserName"), "IN", "S", "")
                If dtColumn.Select("CMENU_UNIQUEID='ORDERAPPROVAL'").Length > 0 Then
                    grdItem.Columns.Item(12).Visible = True
                Else
                    grdItem.Columns.Item(12).Visible = False
                End If
            End If
            Return ""
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Calls CheckDSOpenUser with the flag "C" for the same patient, IP number and summary serial
    ''' that Page_Load checks with an empty flag.
    ''' </summary>
    Protected Sub btnDSUser_ServerClick(sender As Object, e As EventArgs) Handles btnDSUser.ServerClick
        Try
            Dim ObjBllIp As New Cylaza.Mediware.CAS.Domain.IPDischargeBLL()
            Dim objDs As New DataTable
            objDs = ObjBllIp.CheckDSOpenUser(Request.Item("Pt_No"), Request.Item("IPNO"), Request.Item("CvSlno"), "C")
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
    ''' <summary>
    ''' This page method is called from the client and is shared, so it reads no page state. It
    ''' returns an HTML table of stored responses for the visit, or "No response found." when there
    ''' are none. It returns an empty string when any step throws, for example when one of the
    ''' visitNo, ptno or doCode keys is absent.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadResponse(ByVal paramData As Dictionary(Of String, String)) As String
        Dim objCeed As New Cylaza.Mediware.CAS.Domain.CeedBLL
        Dim RespDt As New DataTable
        Dim _genFun As New GenFunction
        Dim header, visitNo, ptno, doCode As String
        Dim Sl As Integer
        Try
            ' Rows are numbered from 1 in the order the table returns them; three rows show Sl# 1,
            ' 2 and 3.
            Sl = 1
            visitNo = paramData("visitNo").Trim
            ptno = paramData("ptno").Trim
            doCode = paramData("doCode").Trim
            RespDt = objCeed.LoadResponse(ptno, doCode, visitNo)
            If RespDt.Rows.Count > 0 Then
                header = "<table style='width:100%;font-size: 13px !important;' class='TableData FS11 TableDataHover CommonTable dataTable'>" &
                    "<thead>" &
                        "<th>Sl#</th>" &
                        "<th>Date</th>" &
                        "<th>Message</th>" &
                    "</thead>" &
                    "<tbody style='font-size: 12px !important;'>"
                For Each Row As DataRow In RespDt.Rows
                    header = header & "<tr>"
                    header = header & "<td style='text-align:center'>" & Sl & "</td>"
                    ' The invariant culture keeps the date format fixed, for example 05/03/2024
                    ' 02:07:09 PM. CDate throws on DBNull, and that discards the whole table in
                    ' favour of an empty result.
                    header = header & "<td>" & CDate(Row.Item("CLD_EDTDATE")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture) & "</td>"
                    ' The message is HTML-encoded before it is inserted into the markup. pre-wrap
                    ' keeps its line breaks within the 300px width.
                    header = header & "<td style='white-space: pre-wrap;max-width: 300px;'>" & HttpUtility.HtmlEncode(Row.Item("CLC_MSG").ToString) & "</td>"
                    header = header & "</tr>"
                    Sl = Sl + 1
                Next
                header = header & "</tbody></table>"
            Else
                header = "No response found."
            End If
            Return header
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Each known type loads its items and sets the matching radio value, from "0" for All through
    ''' "4" for Procedure. Any other value falls to an empty Case Else and does nothing.
    ''' </summary>
    Private Sub SetScreen(ByVal InvType As Cylaza.Mediware.CAS.Core.InvestigationDto.InvestigationType)
        Try
            Select Case InvType
                Case InvestigationDto.InvestigationType.Pathology
                    LoadItems(InvestigationDto.InvestigationType.Pathology)
                    rbtnlType.SelectedValue = "1"
                Case InvestigationDto.InvestigationType.Radiology
                    LoadItems(InvestigationDto.InvestigationType.Radiology)
                    rbtnlType.SelectedValue = "2"
                Case InvestigationDto.InvestigationType.ECG
                    LoadItems(InvestigationDto.InvestigationType.ECG)
                    rbtnlType.SelectedValue = "3"
                Case InvestigationDto.InvestigationType.Procedure
                    LoadItems(InvestigationDto.InvestigationType.Procedure)
                    rbtnlType.SelectedValue = "4"
                Case InvestigationDto.InvestigationType.All
                    LoadItems(InvestigationDto.InvestigationType.All)
                    rbtnlType.SelectedValue = "0"
                Case Else
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
