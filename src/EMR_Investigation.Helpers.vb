Imports System.Web.Services

Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.IO
Imports System.Runtime.InteropServices




Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the pathology request form for one procedure from the first stored request for the
    ''' patient, visit and doctor in the query string, and sets the diagnosis box from the Diagnosis
    ''' text. When no request is stored, the form is only cleared. PATHREQUEST in grdItem_RowCommand
    ''' calls it whenever _dtPathology holds no request for the clicked row, and passes the
    ''' comma-joined diagnosis list.
    ''' </summary>
    Public Sub LoadPathologyrequestForm(ByVal pdcode As String, Optional ByVal Diagnosis As String = "")
        Try
            ' Each comma becomes a line break, so "DescA(C1),DescB(C2)" shows as two lines, and a
            ' comma inside a description splits it as well. With the Optional default of "", the
            ' box is set to empty text.
            txtDiagnosis.Value = Diagnosis.Replace(",", vbNewLine)
            Dim mybll As New InvestigationBLL
            Dim oGenFun As New GenFunction
            ' Query-string keys are read with Request(), which returns Nothing for an absent key,
            ' and that value is passed on as it is. Only the first row of the result is used
            ' below.
            Dim PathologyRequest As DataTable = mybll.GetPathologyRequest(Request("Pt_No"), Request("VisitNo"), pdcode, Request("DoCode"), 0)

            If Not PathologyRequest Is Nothing AndAlso PathologyRequest.Rows.Count > 0 Then
                ' The form is cleared before it is filled. A field whose column is DBNull in this
                ' row therefore does not keep the value left by the previous procedure.
                ClearpathRequestForm()
                Dim row As DataRow = PathologyRequest.Rows(0)
                ' Every column is guarded with IsDBNull, so a null column leaves the cleared value
                ' in place instead of writing the text of DBNull.
                If Not IsDBNull(row("PAC_REQUESTTYPE")) Then
                    rbtnlrequesttype.SelectedValue = row("PAC_REQUESTTYPE").ToString()
                End If
                If Not IsDBNull(row("PA_SPECMEN")) Then
                    txtSpecimen.Value = row("PA_SPECMEN").ToString()
                End If
                If Not IsDBNull(row("PA_CLINICAL")) Then
                    txtClinicaldetail.Value = row("PA_CLINICAL").ToString()
                End If
                If Not IsDBNull(row("PA_RADIOLOGY")) Then
                    txtRadioFindings.Value = row("PA_RADIOLOGY").ToString()
                End If
                If Not IsDBNull(row("PAC_PREOPERATIVE")) Then
                    txtPreoperative.Value = row("PAC_PREOPERATIVE").ToString()
                End If
                If Not IsDBNull(row("PAC_PREBIOPSY")) Then
                    ' Only "Y" selects Yes and shows the previous-biopsy caption and detail cells.
                    ' Any other non-null value selects No and hides both.
                    If row("PAC_PREBIOPSY") = "Y" Then


                        rbtnlPrevBiopsy.SelectedValue = "Y"
                        RunScript("$('#tdcapprev').show();", False)
                        RunScript("$('#tdPrevbiopsydetail').show();", False)
                    Else
                        rbtnlPrevBiopsy.SelectedValue = "N"
                        RunScript("$('#tdcapprev').hide();", False)
                        RunScript("$('#tdPrevbiopsydetail').hide();", False)
                    End If
                End If
                If Not IsDBNull(row("PAC_PREBIOPSYDET")) Then
                    txtPrevBiopsy.Value = row("PAC_PREBIOPSYDET").ToString()
                End If
                If Not IsDBNull(row("PAC_FUTUREBIOPSY")) Then
                    ' The future-biopsy pair follows the same rule, with its own caption and
                    ' detail cells.
                    If row("PAC_FUTUREBIOPSY") = "Y" Then
                        rbtnlbiopsy.SelectedValue = "Y"
                        RunScript("$('#tdcapfuture').show();", False)
                        RunScript("$('#tdbiopsydetail').show();", False)
                    Else
                        rbtnlbiopsy.SelectedValue = "N"
                        RunScript("$('#tdcapfuture').hide();", False)
                        RunScript("$('#tdbiopsydetail').hide();", False)
                    End If

                End If
                If Not IsDBNull(row("PAC_FUTUREBIOPSYDET")) Then
                    txtBiopsyDetails.Value = row("PAC_FUTUREBIOPSYDET").ToString()
                End If
                If Not IsDBNull(row("PAC_HAEMATOLABFINDING")) Then
                    txtHaematology.Value = row("PAC_HAEMATOLABFINDING").ToString()
                End If
                If Not IsDBNull(row("COMMENTS")) Then
                    txtothers.Value = row("COMMENTS").ToString()
                End If
                If Not IsDBNull(row("ENT_DATE")) Then
                    ' ENT_DATE is taken as text and must match dd/MM/yyyy HH:mm:ss. It is shown in
                    ' 12-hour form in the invariant culture, so 09:05:00 becomes 09:05 AM and
                    ' 21:05:00 becomes 09:05 PM. If it does not parse, txtDatetime is not written
                    ' here.
                    Dim sDateTime As String = row("ENT_DATE")
                    Dim newDateAndTime As DateTime
                    If oGenFun.ConvertToDate(sDateTime, newDateAndTime, "dd/MM/yyyy HH:mm:ss") = True Then
                        txtDatetime.Value = newDateAndTime.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                    End If
                Else
                    ' A request with no entry date gets the server's current time in the same
                    ' 12-hour pattern.
                    txtDatetime.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm tt", System.Globalization.CultureInfo.InvariantCulture)
                End If
            Else
                ' With no stored request, the form is cleared and the fields stay empty for a new
                ' entry.
                ClearpathRequestForm()
            End If

            ' Adjustpathology is registered on both paths, after the field scripts. It is skipped
            ' if anything above throws.
            RunScript("Adjustpathology();", False)

        Catch ex As Exception
            ' A failure is only logged, with the method name and URL. No message reaches the user,
            ' and the form may be left partly filled.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every row that grdItemSelection binds, header and footer included. It sets the
    ''' decimal format of column 8, blanks zero durations in data rows, and calls
    ''' ApprovalReqdChangeRights for each row.
    ''' </summary>
    Protected Sub grdItemSelection_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles grdItemSelection.RowDataBound
        Dim oGenFun As New GenFunction
        Try
            ' Column 8 must be a BoundField. Any other field type makes DirectCast throw, and that
            ' row's event then only logs the failure.
            Dim grdFld As BoundField = DirectCast(grdItemSelection.Columns.Item(8), BoundField)
            ' With _decimalCount "2" the format is {0:F2}, so 12.5 shows as 12.50. The same value
            ' is written on every row event.
            grdFld.DataFormatString = "{0:F" & _decimalCount & "}"
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim lblDuration As HtmlControls.HtmlGenericControl = e.Row.FindControl("lblduration")
                ' Val reads the leading number, so "0", "0.00" and an empty label all give 0 and
                ' end up blank, while "3 days" stays as it is.
                If Val(lblDuration.InnerHtml) = 0 Then
                    lblDuration.InnerHtml = ""
                End If
            End If
            ' Called on every row event, not once per bind. A grid with ten data rows and a header
            ' calls it at least eleven times.
            ApprovalReqdChangeRights()
        Catch ex As Exception
            oGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user's menu data for the session's hospital, user code and user
    ''' name holds a row with CMENU_UNIQUEID INVGSTPRINTRIGHT. No rows, no matching row, or any
    ''' exception all give False.
    ''' </summary>
    Private Function CheckPrintRights() As Boolean
        Dim MenuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL
        Dim DT As New DataTable
        Try

            DT = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "WE", "S", "")
            If DT.Rows.Count > 0 Then
                ' Select returns every matching row. One match is enough, and duplicates change
                ' nothing.
                Dim drRec As DataRow() = DT.Select("CMENU_UNIQUEID='INVGSTPRINTRIGHT'")
                If drRec.Length > 0 Then
                    Return (True)
                Else
                    Return (False)
                End If
            Else
                Return (False)
            End If
        Catch ex As Exception
            Dim oGenErrFun As New GenFunction
            oGenErrFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Cancels the eAuthorization for the current visit. It reads the e-claim settings, regenerates
    ''' the eAuthorization text, uploads it, logs the reply and shows it. It returns False with a
    ''' message when the grid is empty, the upload throws or the service returns 0, and True
    ''' otherwise, and the Finally block re-enables #btSave on every exit.
    ''' </summary>
    Private Function CanceleAuthorization() As Boolean
        Try

            Dim investigationbll As New InvestigationBLL
            Dim eAuthXMLToCancel As New OpConsultDto
            Dim eAuthXMLCanceled As New OpConsultDto
            Dim ClaimDetails As New List(Of CeedDto)
            Dim oGenfun As New GenFunction
            Dim OpConsultBll As New OpConsultBLL
            Dim HoDetail As New HospitalDto
            Dim eAuthXMLGenerated As String = ""
            Dim eAuthGeneratedID As String = ""
            Dim CEEDBLL As New CeedBLL
            Dim SettingsBLL As New SettingsBLL
            Dim EClaimSettings As New DataTable

            Dim Dispositionflag As String = ""
            Dim eAuthXMlFile As String = ""




            Dim DhaLink As String = ""
            Dim DhaLoginName As String = ""
            Dim DhaLoginPassword As String = ""
            Dim EauthLink As String = ""

            Dim ErrorInnerMessage As String = ""


            ' An empty item grid returns before any settings are read or anything is uploaded. The
            ' Finally block still runs.
            If grdItem.Rows.Count = 0 Then
                RunScript("ShowError('Warning','No Procedures for cancellation.');", False)
                hdnChanged.Value = "0"
                Return False
                'get dhalink,loginname,logopassword from database
            End If
            EClaimSettings = SettingsBLL.GetEClaimSettings()

            ' Settings rows are keyed by PARAMID. Unknown ids are ignored, a missing id leaves its
            ' variable as "", and a later duplicate id overwrites an earlier one.
            For i = 0 To EClaimSettings.Rows.Count - 1

                Select Case EClaimSettings.Rows(i)("PARAMID")
                    Case "DHALINK"
                        DhaLink = EClaimSettings.Rows(i)("PARAMVALUE")
                    Case "DHALOGINNAME"
                        DhaLoginName = EClaimSettings.Rows(i)("PARAMVALUE")
                    Case "DHALOGINPASSWORD"
                        DhaLoginPassword = EClaimSettings.Rows(i)("PARAMVALUE")
                    Case "DHADISPOSITIONFLAG"
                        Dispositionflag = EClaimSettings.Rows(i)("PARAMVALUE")
                    Case "SENDERID"
                        ' SENDERID, PHSENDERID and EAUTHLINK map DBNull to "". The four DHA
                        ' entries above are assigned as they come.
                        HoDetail.HospitalSenderID = IIf(IsDBNull(EClaimSettings.Rows(i)("PARAMVALUE")), "", EClaimSettings.Rows(i)("PARAMVALUE"))
                    Case "PHSENDERID"
                        HoDetail.HospitalPhSenderID = IIf(IsDBNull(EClaimSettings.Rows(i)("PARAMVALUE")), "", EClaimSettings.Rows(i)("PARAMVALUE"))
                    Case "EAUTHLINK"
                        EauthLink = IIf(IsDBNull(EClaimSettings.Rows(i)("PARAMVALUE")), "", EClaimSettings.Rows(i)("PARAMVALUE"))
                End Select
            Next

            ' The file name uses the server clock, with hyphens in place of slashes and colons so
            ' that it is valid as a file name. Two calls in the same second produce the same name.
            eAuthXMLGenerated = "eAuthReq_" & Format(Now, "dd-MM-yyyy HH-mm-ss") & ".xml"
            eAuthXMlFile = eAuthXMLGenerated
            ' eAuthXMLToCancel is used only to carry this file name into the upload call.
            eAuthXMLToCancel.eAuthFileName = eAuthXMLGenerated


            ' The object created above is replaced by the consultation loaded for the visit,
            ' patient and doctor. This object gets the new ID, is passed to UpdateAuthorizationID,
            ' and is logged.
            eAuthXMLCanceled = OpConsultBll.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")

            ' eAuthXMLGenerated goes in holding the file name and is replaced by the returned
            ' text, and that text is what gets uploaded. ClaimDetails is passed as the empty list
            ' created above.
            eAuthXMLGenerated = CEEDBLL.Generate_eAuthorization(Request("pt_no"), Request("VisitNo"), Request("DoCode"), ClaimDetails, eAuthXMLCanceled, HoDetail, False, Dispositionflag, eAuthGeneratedID, eAuthXMLGenerated, True, Nothing, Nothing, "", False)
            ' eAuthGeneratedID is copied after the call, so the ID stored on the consultation is
            ' whatever the call left in that variable.
            eAuthXMLCanceled.eAuthID = eAuthGeneratedID
            Dim ResponseString As String = ""
            Dim iResult As Integer = -1

            Try

                Dim ResponseByte As Byte() = Nothing
                ' Encoding.ASCII turns every character outside ASCII into "?", so the uploaded
                ' bytes differ from the text wherever it holds such characters.
                Dim FileByte As Byte() = System.Text.Encoding.ASCII.GetBytes(eAuthXMLGenerated)


                ' The client takes the named endpoint configuration, with the address read from
                ' the EAUTHLINK setting.
                Dim obj As New eAuthorization.ValidateTransactionsSoapClient("ValidateTransactionsSoap1", EauthLink)

                ' The login name and password come from the settings rows. iResult, ResponseString
                ' and ResponseByte are read after the call to decide what to show and log.
                iResult = obj.UploadTransaction(DhaLoginName, DhaLoginPassword, FileByte, eAuthXMLToCancel.eAuthFileName, ResponseString, ResponseByte)
                Dim ErrorXMLpath As String = ""

                ' Reply files go to the XML folder one level above the current page's folder.
                ErrorXMLpath = Server.MapPath("..") & "\XML\"

                If Not IsNothing(ResponseByte) Then

                    ' AppendAllText creates the file or adds to it, so a second reply in the same
                    ' second is appended to the same file.
                    File.AppendAllText(ErrorXMLpath & "eAuthCancelError" & Format(Now, "dd-MM-yyyy HH-mm-ss") & ".xml", System.Text.Encoding.ASCII.GetString(ResponseByte))
                    Dim ErrorMessage As String() = System.Text.Encoding.ASCII.GetString(ResponseByte).Split(vbLf)
                    Dim ErrorLine As String()
                    ErrorInnerMessage += "<br/>" & "<div class=" & """" & "ErrorInnerMsg EnableSelection" & """" & ">"

                    For ErrorNumber = 1 To ErrorMessage.Length - 1
                        If ErrorMessage(ErrorNumber).Length > 0 Then
                            ErrorLine = ErrorMessage(ErrorNumber).Split(",")
                            If ErrorLine.Length >= 7 Then
                                ErrorInnerMessage = ErrorInnerMessage & "<b>" & ErrorNumber & "</b>. " & ErrorLine(2) & " > " & ErrorLine(3) & " > " & ErrorLine(6) & "<br/>"
                            End If

                        End If
                    Next
                    ErrorInnerMessage = ErrorInnerMessage & "</div>"
                End If
                ' UpdateAuthorizationID runs straight after the upload and before iResult is
                ' checked, so it also runs when the service returns 0.
                investigationbll.UpdateAuthorizationID(eAuthXMLCanceled, False)
                ' The script re-enables the page's inputs, text areas and the print and save
                ' buttons.
                RunScript("   $('input, select,  textarea, #btnPrint, #btnSave').removeAttr('disabled'); ", True)

            Catch ex As Exception
                Dim oGenErrFun As New GenFunction
                oGenErrFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

                ' When the upload throws, the response button is shown and blinked, the error
                ' message appears, and False is returned. The Finally block still re-enables
                ' #btSave.
                oGenfun.RunScript(Me, "$('#btnCeed').css('display', '');", True)
                oGenfun.RunScript(Me, "Blink();", True)
                RunScript("ShowError('Error','Failed to Cancel eAuthorization');")
                Return False
            End Try
            ' A result of 0 counts as failure. The reply text is shown, escaped for the script
            ' string, and logged, and False is returned before the success scripts.
            If iResult = 0 Then
                RunScript("ShowError('Error','" & System.Web.HttpUtility.JavaScriptStringEncode(ResponseString) & "');")

                CEEDBLL.SaveCEEDLog(eAuthXMLCanceled, ResponseString)
                Return False

            End If
            ' A non-empty reply is logged together with the HTML error list built above, and the
            ' response button is relabelled.
            If ResponseString <> "" Then

                oGenfun.RunScript(Me, "$('#btnCeed').text('DHPO Response');", True)
                CEEDBLL.SaveCEEDLog(eAuthXMLCanceled, ResponseString & ErrorInnerMessage)

            End If

            If grdItem.Rows.Count > 0 Then
                btnCeed.Visible = True
                RunScript("LoadResponse();", True)
                RunScript("$('#divCeedResponse').show('2500');", True)
                RunScript("$('#divOverlayCeedResponse').show('2500');", True)

            Else
                oGenfun.RunScript(Me, "$('#btnCeed').css('display', 'none');", True)


            End If
            ' Success ends by showing the success message, setting up the date pickers again, and
            ' swapping the cancel button for the save button.
            RunScript("ShowSuccess();")
            RunScript("setDatePicker();")
            RunScript("setminimumDate();")
            RunScript("$('#btSave').show();$('#btCanceleAuth').hide();")
            Return True
        Catch ex As Exception
            Dim oGenErrFun As New GenFunction
            oGenErrFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Cancel eAuthorization');")
            Return False


        Finally
            ' Finally runs on every path, including the early return for an empty grid, so #btSave
            ' is always re-enabled.
            RunScript("$('#btSave').removeAttr('disabled');")

        End Try
    End Function
    Protected Sub btCanceleAuth_Click(sender As Object, e As EventArgs) Handles btCanceleAuth.Click
        ' The Boolean result is not used. The messages registered inside CanceleAuthorization are
        ' the only feedback.
        CanceleAuthorization()
    End Sub

    ''' <summary>
    ''' Returns False when the procedure's rate may be edited (PDC_RATEDIT "Y"), and True when it is
    ''' "N", null or empty, or when no row is found. Any other PDC_RATEDIT value reaches the end
    ''' with no Return and gives False, the Boolean default. An exception also gives False.
    ''' </summary>
    Private Function CheckNNullPdCode(ByVal sPdCode As String, ByVal sHoCode As String) As Boolean
        Try
            Dim oDetBLL As New InvestigationBLL
            Dim dtNNullPdCode As New DataTable

            dtNNullPdCode = oDetBLL.CheckNNullPdCode(sPdCode, sHoCode)
            If dtNNullPdCode.Rows.Count > 0 Then
                Dim sPdcRateEdit As String
                If IsDBNull(dtNNullPdCode.Rows(0)("PDC_RATEDIT")) Then
                    sPdcRateEdit = ""
                Else
                    sPdcRateEdit = dtNNullPdCode.Rows(0)("PDC_RATEDIT")
                End If

                ' hdnActualRate is set whenever a row is found, before the decision, and a null
                ' rate is stored as "0".
                If IsDBNull(dtNNullPdCode.Rows(0)("PDN_RATE")) Then
                    hdnActualRate.Value = "0"
                Else
                    hdnActualRate.Value = dtNNullPdCode.Rows(0)("PDN_RATE")
                End If

                If sPdcRateEdit = "Y" Then
                    Return False
                ElseIf sPdcRateEdit = "N" Then
                    Return True
                ElseIf sPdcRateEdit = "" Then
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the header and pager rows of both grids into thead and tfoot sections of the rendered
    ''' tables. A grid with no data or no pager has Nothing for those rows, so each one is checked
    ''' first.
    ''' </summary>
    Private Sub SetPager()
        Try
            grdItemSelection.UseAccessibleHeader = True
            If Not IsNothing(grdItemSelection.HeaderRow) Then
                grdItemSelection.HeaderRow.TableSection = TableRowSection.TableHeader
            End If
            If Not IsNothing(grdItemSelection.TopPagerRow) Then
                grdItemSelection.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If
            If Not IsNothing(grdItemSelection.BottomPagerRow) Then
                grdItemSelection.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If

            grdItem.UseAccessibleHeader = True
            If Not IsNothing(grdItem.HeaderRow) Then
                grdItem.HeaderRow.TableSection = TableRowSection.TableHeader
            End If

            If Not IsNothing(grdItem.TopPagerRow) Then
                grdItem.TopPagerRow.TableSection = TableRowSection.TableHeader
            End If
            If Not IsNothing(grdItem.BottomPagerRow) Then
                grdItem.BottomPagerRow.TableSection = TableRowSection.TableFooter
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the selected external lab and writes its email into txtLabmailID and its data-email
    ''' attribute through script. With no row, both are cleared. JavaScriptStringEncode keeps a
    ''' quote in the email from ending the script string.
    ''' </summary>
    Protected Sub cmbLab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLab.SelectedIndexChanged
        Try


            Dim oGenBLL As New InvestigationBLL
            Dim oTempDt As New DataTable
            oTempDt = oGenBLL.GetExternalLab(cmbLab.SelectedValue)
            If oTempDt.Rows.Count > 0 Then
                Dim sLabEmail As String = System.Web.HttpUtility.JavaScriptStringEncode(oTempDt.Rows(0)("LBC_EMAIL").ToString())
                RunScript("$('#txtLabmailID').val('" & sLabEmail & "');" & "$('#txtLabmailID').attr('data-email','" & sLabEmail & "');", True)
            Else
                RunScript("$('#txtLabmailID').val('');" & "$('#txtLabmailID').attr('data-email','');", True)
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' A page method called from the browser, so it is Shared and reads no page state. It returns
    ''' the "Y" or "N" from CheckItemBilling for the given procedure, doctor, patient, visit, PR
    ''' serial and item serial. When prslno is empty it returns "N" without checking.
    ''' </summary>
    <WebMethod()>
    Public Shared Function CheckBilled(paramData As Dictionary(Of String, String)) As String
        Dim bll As New InvestigationBLL
        Dim bYN As String = "N"
        Try
            ' A missing key makes Item throw, and the catch returns "N".
            If paramData.Item("prslno") <> "" Then
                ' itemslno goes through Val, so "12" is sent as 12 and an empty value as 0.
                bYN = bll.CheckItemBilling(paramData.Item("pdcode"),
                                       paramData.Item("docode"),
                                       paramData.Item("ptno"),
                                       paramData.Item("visitno"),
                                       "",
                                       paramData.Item("prslno"),
                                       Val(paramData.Item("itemslno")))
            End If
            Return bYN
        Catch ex As Exception
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' Saves the procedures in grdItem as a named template with the description in txttemplateDesc.
    ''' Each procedure code is saved once, with the quantity of its first row: rows A (2), B (1), A
    ''' (5) save A with 2 and B with 1.
    ''' </summary>
    Public Sub SaveInvestigationTemplate()
        Dim oGenfun As New GenFunction
        Try
            Dim oBll As New InvestigationBLL
            Dim oListTemplate As New List(Of InvestigationDto)
            Dim dt As New DataTable


            Dim tempUserCode As String = ""
            ' dt serves only as a set of codes already taken, used to skip repeats.
            dt.Columns.Add("pdcode")
            With grdItem
                For i = 0 To grdItem.Rows.Count - 1
                    If dt.Select("pdcode='" & CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value & "'", "").Length = 0 Then

                        Dim oTemplate As New InvestigationDto
                        Dim dr As DataRow = dt.NewRow()

                        dr("pdcode") = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                        oTemplate.ProcedureCode = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                        ' Val turns the quantity text into a number, so blank or non-numeric text
                        ' saves 0.
                        oTemplate.Quantity = Val(CType(grdItem.Rows(i).FindControl("txtQty"), HtmlControls.HtmlInputText).Value)
                        oListTemplate.Add(oTemplate)
                        dt.Rows.Add(dr)

                    End If

                Next
            End With

            ' A checked private box saves the template under the doctor code from session.
            ' Otherwise the user code stays "".
            If chkPrivateTemplate.Checked Then
                tempUserCode = Session("DoCode")
            End If

            ' A reply of "S" means saved and clears the description, "A" means the description
            ' already exists, and anything else is reported as a failure.
            Dim res As String = oBll.SaveInvestigationTemplate(oListTemplate, txttemplateDesc.Value, tempUserCode)
            If res = "S" Then
                RunScript("ShowError('Info','Template saved successfully')", True)
                txttemplateDesc.Value = ""
            ElseIf res = "A" Then
                RunScript("ShowError('Warning','Description duplicated')", True)
            Else
                RunScript("ShowError('Warning','Failed to save template')", True)

            End If

        Catch ex As Exception
            oGenfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
    Protected Sub btnaddTemplate_ServerClick(sender As Object, e As EventArgs) Handles btnaddTemplate.ServerClick
        ' The save runs on the server click with whatever rows the grid posted.
        SaveInvestigationTemplate()
    End Sub
End Class
