Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI.WebControls
Imports System.IO
Imports Cylaza.Mediware.CAS.ServiceAdapter
Imports System.Data
Imports System.Globalization
Imports System.Linq
Imports System.Web.Services

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page

    ''To store pathology requests added from the page..
    Private Shared Property _dtPathology As DataTable
        Get
            Return TryCast(HttpContext.Current.Session("EMR_Investigation_dtPathology"), DataTable)
        End Get
        Set(value As DataTable)
            HttpContext.Current.Session("EMR_Investigation_dtPathology") = value
        End Set
    End Property

    ''' <summary>
    ''' Validates the visible grid and saves it as the discharge investigation. Rows already billed
    ''' and approved are skipped, and each remaining row becomes an InvestigationDto that is sent
    ''' with a header DTO to SaveDischrgeInvgst. The grid is then reloaded. It returns True only
    ''' after that save; each validation exit shows a warning and returns False before anything is
    ''' saved.
    ''' </summary>
    Private Function SaveDischargeInvestigation() As Boolean
        Try
            Dim oInvesList As New List(Of InvestigationDto)
            Dim _InvestBLL As New InvestigationBLL
            Dim dischargeinvdto As New DischargeInvestigationDTO
            Dim dtReviewinvestigation As DataTable
            Dim _GenFun As New GenFunction
            Dim objhoms As New SettingsBLL
            Dim SettObj As New HospitalSettingsDto
            ' Only EnableInvgstRequest from these settings is used, and it is passed through to
            ' SaveDischrgeInvgst.
            SettObj = objhoms.GetHospitalSettings()
            ' With zero rows, a comment of only spaces trims to empty and stops here. A non-blank
            ' comment lets the save go ahead with an empty item list.
            If grdItem.Rows.Count = 0 And txtComment.Value.Trim.Length = 0 Then
                RunScript("ShowError('Warning','No Procedures Selected.');", False)
                hdnChanged.Value = "0"
                Return False
            End If
            ' These are the rows already saved for the IPNo and DoCode taken from the query
            ' string. They supply each grid row's current billing and approval state.
            dtReviewinvestigation = _InvestBLL.LoadDischargeInvgst(Request("IPNo"), Request("DoCode"))
            For i As Integer = 0 To grdItem.Rows.Count - 1
                Dim objItemReviewDto As New InvestigationDto
                Dim status As String = "N"
                Dim ApprovalStatus As String = "NotApproved"
                ' The lookup matches the procedure code and the future-date text exactly as
                ' strings. A grid row with no saved match keeps the defaults "N" and
                ' "NotApproved".
                If dtReviewinvestigation.Select("PdCode='" & CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value & "' and FutureDate= '" & CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value & "'").Length > 0 Then
                    Dim row As DataRow = dtReviewinvestigation.Select("PdCode='" & CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value & "' and FutureDate= '" & CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value & "'").FirstOrDefault()
                    If row("Billed") = "Y" Or row("ApprovalStatus") <> "NotApproved" Then
                        status = row("Billed")
                        ApprovalStatus = row("ApprovalStatus")
                    End If
                End If
                ' A row is skipped only when Billed is not "N" and the approval is not
                ' "NotApproved". For example, Billed "Y" with "NotApproved" is still sent, while
                ' Billed "Y" with any other approval status is skipped.
                If status = "N" Or ApprovalStatus = "NotApproved" Then
                    objItemReviewDto.ProcedureCode = CType(grdItem.Rows(i).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
                    Dim dtProcedure As DateTime = Nothing
                    Dim procdate As String
                    If CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value <> "" Then
                        procdate = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value + " 00:00"
                        _GenFun.ConvertToDate(procdate, dtProcedure, "dd/MM/yyyy HH:mm")
                    Else
                        procdate = DateTime.Now.ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
                        _GenFun.ConvertToDate(procdate, dtProcedure, "dd/MM/yyyy HH:mm")
                    End If
                    objItemReviewDto.ProcedureName = CType(grdItem.Rows(i).FindControl("divItem"), HtmlControls.HtmlGenericControl).InnerText

                    ' Validation stops at the first failing row and returns before the save call.
                    ' DTOs built for earlier rows are dropped and nothing is written.
                    If String.IsNullOrEmpty(CType(grdItem.Rows(i).FindControl("txtQty"), HtmlControls.HtmlInputText).Value) Then
                        RunScript("ShowError('Warning','Quantity Cannot be Empty.');", False)
                        CType(grdItem.Rows(i).FindControl("txtQty"), HtmlControls.HtmlInputText).Focus()
                        Return False
                    End If
                    If CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Attributes("class").Contains("Mandatory") Then
                        If String.IsNullOrEmpty(CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value) Then
                            RunScript("ShowError('Warning','Remarks Required.');", False)
                            CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Focus()
                            Return False
                        End If
                    End If

                    ' Val reads only the leading numeric part, so "3x" becomes 3 and "x" becomes
                    ' 0.
                    objItemReviewDto.Quantity = Val(CType(grdItem.Rows(i).FindControl("txtQty"), HtmlControls.HtmlInputText).Value)
                    objItemReviewDto.Tooth = CType(grdItem.Rows(i).FindControl("txtTooth"), HtmlControls.HtmlInputText).Value
                    objItemReviewDto.MHCode = Session("HoCode").ToString().Trim()
                    objItemReviewDto.BilledStatus = IIf(CType(grdItem.Rows(i).FindControl("txtBilledStatus"), HtmlControls.HtmlInputHidden).Value = "Y", True, False)
                    objItemReviewDto.SchemeStatus = IIf(CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value = "I", True, False)
                    objItemReviewDto.Remarks = CType(grdItem.Rows(i).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value
                    ' Single quotes in remarks are doubled, so O'Neil is sent as O''Neil. The
                    ' pathology fields below remove them instead.
                    objItemReviewDto.Remarks = objItemReviewDto.Remarks.Replace("'", "''")
                    objItemReviewDto.OutletCode = CType(grdItem.Rows(i).FindControl("txtOutletCode"), HtmlControls.HtmlInputHidden).Value
                    If ((CDbl(lblMaxCreditLimit.Text) < CDbl(txtTotalSchemeAmount.Value)) And (Val(lblMaxCreditLimit.Text) > 0)) And (CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value = "I") Then
                        objItemReviewDto.ApprovalRequired = True
                    Else
                        objItemReviewDto.ApprovalRequired = IIf(CType(grdItem.Rows(i).FindControl("txtApprovalRequired"), HtmlControls.HtmlInputHidden).Value = "Y", True, False)
                    End If
                    ' "New" means a fresh row, and any other value, empty included, marks the row
                    ' as edited. This flag decides below whether the future date must be after
                    ' today.
                    objItemReviewDto.ItemEditted = IIf(CType(grdItem.Rows(i).FindControl("hdnStatus"), HtmlControls.HtmlInputHidden).Value = "New", False, True)
                    ' Rows hidden on the server are not dropped. They are sent flagged as removed.
                    objItemReviewDto.Removed = Not grdItem.Rows(i).Visible

                    ' Rate and the rate-edit flags are set only when txtRate parses to more than
                    ' 0. Otherwise the DTO keeps its defaults for them.
                    If (Not String.IsNullOrEmpty(CType(grdItem.Rows(i).FindControl("txtRate"), HtmlControls.HtmlInputText).Value)) AndAlso (Val(CType(grdItem.Rows(i).FindControl("txtRate"), HtmlControls.HtmlInputText).Value) > 0) Then

                        If CType(grdItem.Rows(i).FindControl("txtScheme"), HtmlControls.HtmlInputHidden).Value = "N" Then
                            If Not CheckNNullPdCode(objItemReviewDto.ProcedureCode, Session("HoCode").ToString.Trim()) Then
                                objItemReviewDto.DocRateEditRights = True
                                ' The actual rate is rounded to hdnDecimalVal digits without digit
                                ' grouping before Val compares it with the row rate. For example,
                                ' actual 150 with 2 digits becomes "150.00"; a typed rate of 175
                                ' then gives DocRateEdited "Y", and 150 gives "N".
                                hdnActualRate.Value = FormatNumber(Val(hdnActualRate.Value.Trim()), hdnDecimalVal.Value, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                If Val(hdnActualRate.Value) <> Val(CType(grdItem.Rows(i).FindControl("txtRate"), HtmlControls.HtmlInputText).Value) Then
                                    objItemReviewDto.DocRateEdited = "Y"
                                Else
                                    objItemReviewDto.DocRateEdited = "N"
                                End If
                            Else
                                objItemReviewDto.DocRateEdited = "N"
                                objItemReviewDto.DocRateEditRights = False
                            End If
                        Else
                            'docrate edit should not be allowed for insurance cases..
                            objItemReviewDto.DocRateEditRights = False
                            objItemReviewDto.DocRateEdited = "N"
                        End If
                        objItemReviewDto.Rate = Val(CType(grdItem.Rows(i).FindControl("txtRate"), HtmlControls.HtmlInputText).Value)
                    End If

                    objItemReviewDto.UserCode = Session("UserCode")
                    If CType(grdItem.Rows(i).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value.Length > 0 Then
                        objItemReviewDto.InvestType = CType(grdItem.Rows(i).FindControl("hdnProcType"), HtmlControls.HtmlInputHidden).Value
                    End If
                    objItemReviewDto.ItemSlno = Val(CType(grdItem.Rows(i).FindControl("txtItemSlno"), HtmlControls.HtmlInputHidden).Value)
                    objItemReviewDto.PRSlno = CType(grdItem.Rows(i).FindControl("hdnPrSlno"), HtmlControls.HtmlInputHidden).Value
                    ' Every row that is sent needs a future date. An empty date ends the save with
                    ' the review-date warning in the Else branch.
                    If CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value <> "" Then
                        Dim futurerevdate = CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Value
                        Dim futurereviewDate As Date
                        If _GenFun.ConvertToDate(futurerevdate, futurereviewDate, "dd/MM/yyyy") = False Then
                            _GenFun.RunScript(Me, "ShowError('Warning','Invalid future request Date')", False)
                            CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Focus()

                            RunScript("setDatePicker();", False)
                            Return False
                        End If
                        ' New rows need a date strictly after today. Edited rows accept any date
                        ' that parses, including a past one.
                        If Not objItemReviewDto.ItemEditted Then
                            If (futurereviewDate > Date.Now.Date) Then
                                objItemReviewDto.FutureReqDate = futurereviewDate
                            Else
                                _GenFun.RunScript(Me, "ShowError('Warning','Invalid future request Date')", False)
                                CType(grdItem.Rows(i).FindControl("txtfuturedate"), HtmlControls.HtmlInputText).Focus()

                                RunScript("setDatePicker();", False)
                                Return False
                            End If
                        Else
                            objItemReviewDto.FutureReqDate = futurereviewDate
                        End If
                        If CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value <> "" Then
                            Dim ReqDate = CType(grdItem.Rows(i).FindControl("hdnReqestedDate"), HtmlControls.HtmlInputHidden).Value
                            Dim dtReqDate As Date

                            ' An unparsable requested date throws instead of returning False. The
                            ' outer Catch logs it and shows the generic save failure.
                            If _GenFun.ConvertToDate(ReqDate, dtReqDate, "dd/MM/yyyy hh:mm:ss tt") = False Then
                                objItemReviewDto.Requesteddate = Nothing
                                Throw New Exception("Invalid  Requested Date")
                            Else
                                objItemReviewDto.Requesteddate = dtReqDate
                            End If
                        End If
                        If (CType(grdItem.Rows(i).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value) <> "" Then
                            ' CDate parses with the current culture, unlike the explicit patterns
                            ' used for the other dates in this loop.
                            objItemReviewDto.Orderdate = CDate(CType(grdItem.Rows(i).FindControl("hdnOrderDate"), HtmlControls.HtmlInputHidden).Value)
                        Else
                            objItemReviewDto.Orderdate = Nothing
                        End If

                    Else
                        _GenFun.RunScript(Me, "ShowError('Warning','Select review date against every procedure')", False)
                        RunScript("setDatePicker();", False)
                        Return False
                    End If
                    oInvesList.Add(objItemReviewDto)
                End If
            Next
            ' The header takes IPNo, DoCode and pt_no from the query string, so the page must be
            ' opened with all three.
            dischargeinvdto.DoCode = Request("DoCode")
            dischargeinvdto.IPNo = Request("IPNo")
            dischargeinvdto.PatientNo = Request("pt_no")
            If dpSelect.SelectedIndex = 0 Then
                dischargeinvdto.Priority = "L"
            ElseIf dpSelect.SelectedIndex = 1 Then
                dischargeinvdto.Priority = "H"
            End If
            dischargeinvdto.DoctorsComment = txtComment.Value

            _InvestBLL.SaveDischrgeInvgst(oInvesList, dischargeinvdto, SettObj.EnableInvgstRequest, txtComment.Value, Session("HoCode"))
            ' The grid is rebuilt only after the save call returns, so controls posted back with
            ' unsaved edits are replaced by what the reload loads.
            LoadItems(Val(rbtnlType.SelectedValue))

            hdnChanged.Value = "0"
            RunScript("ShowSuccess();", False)
            RunScript("setDatePicker();", False)
            RunScript("setminimumDate();", False)
            Return True
        Catch ex As Exception
            Dim _genfun As New GenFunction
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Investigation');", False)
            Return False
        Finally
            ' Finally runs on every exit, early Return False included, so the save button is
            ' re-enabled even after a warning.
            RunScript("$('#btSave').removeAttr('disabled');", False)

        End Try
    End Function

    ''To clear pathology fields after adding Pathology.
    Public Sub ClearpathRequestForm()
        ' The form is reset after a request is added. The date is set to now in the format that
        ' btnSavePathRequest_ServerClick parses. Setting SelectedValue to a value missing from a
        ' list throws, and that exception is logged here.
        Try
            rbtnlrequesttype.ClearSelection()
            txtSpecimen.Value = String.Empty
            txtClinicaldetail.Value = String.Empty
            txtRadioFindings.Value = String.Empty
            txtPreoperative.Value = String.Empty
            txtPrevBiopsy.Value = String.Empty
            rbtnlbiopsy.SelectedValue = "N"
            rbtnlPrevBiopsy.SelectedValue = "N"
            txtHaematology.Value = String.Empty
            txtBiopsyDetails.Value = String.Empty
            txtothers.Value = String.Empty
            txtDatetime.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm tt", CultureInfo.InvariantCulture)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''To store data for pathology from  Web page
    Protected Sub btnSavePathRequest_ServerClick(sender As Object, e As EventArgs) Handles btnSavePathRequest.ServerClick
        ' Builds a pathology request from the form and keeps it as a row in the session table,
        ' where it waits for a later save. Nothing is written to the database here. The request is
        ' keyed by hidProcedureCode and hidSerailNo.
        Dim objPathdata As New PathologyDTO
        Dim genfun As New GenFunction
        Try
            ' Apostrophes are stripped from every free-text pathology field, not doubled.
            objPathdata.Specimen = txtSpecimen.Value.Replace("'", "")
            objPathdata.RequestType = rbtnlrequesttype.SelectedValue
            objPathdata.Diagnosis = txtDiagnosis.Value.Replace("'", "")
            objPathdata.ClinicalDetail = txtClinicaldetail.Value.Replace("'", "")
            objPathdata.Radiologyfinding = txtRadioFindings.Value.Replace("'", "")
            objPathdata.PreOperativeFind = txtPreoperative.Value.Replace("'", "")
            If (rbtnlPrevBiopsy.SelectedValue = "Y") Then
                objPathdata.IsPrevBiopsy = True
            Else
                objPathdata.IsPrevBiopsy = False
            End If
            objPathdata.PrevBiopsyDetail = txtPrevBiopsy.Value.Replace("'", "")
            If (rbtnlbiopsy.SelectedValue = "Y") Then
                objPathdata.IsfutureBiopsy = True
            Else
                objPathdata.IsfutureBiopsy = False
            End If
            objPathdata.futureBiopsyDetail = txtBiopsyDetails.Value.Replace("'", "")
            objPathdata.haematologyDetail = txtHaematology.Value.Replace("'", "")
            objPathdata.Comments = txtothers.Value.Replace("'", "")
            genfun.ConvertToDate(txtDatetime.Value, objPathdata.Pathdate, "dd/MM/yyyy hh:mm tt")
            ' Each early return re-runs the date picker and Adjustpathology scripts and re-shows
            ' the biopsy detail cells marked "Y". Without these, the form loses its client-side
            ' layout after the postback.
            If rbtnlrequesttype.SelectedValue = "" Then
                RunScript("ShowError('Warning','Select pathology examination type.');", False)
                RunScript("setDatePicker();", False)
                RunScript("Adjustpathology();", False)
                If rbtnlbiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdbiopsydetail').show();", False)
                    RunScript("$('#tdcapfuture').show();", False)
                End If
                If (rbtnlPrevBiopsy.SelectedValue = "Y") Then
                    RunScript("$('#tdPrevbiopsydetail').show();", False)
                    RunScript("$('#tdcapprev').show();", False)
                End If
                Return
            End If
            ' The check covers eight fields. A request is refused only when all of them are empty
            ' after the apostrophes are removed.
            If objPathdata.Specimen = String.Empty And objPathdata.ClinicalDetail = String.Empty And objPathdata.Radiologyfinding = String.Empty And objPathdata.PreOperativeFind = String.Empty And objPathdata.PrevBiopsyDetail = String.Empty And objPathdata.futureBiopsyDetail = String.Empty And objPathdata.haematologyDetail = String.Empty And objPathdata.Comments = String.Empty Then
                RunScript("ShowError('Warning','Enter any details for saving.');", False)
                RunScript("setDatePicker();", False)
                RunScript("Adjustpathology();", False)
                If rbtnlbiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdbiopsydetail').show();", False)
                    RunScript("$('#tdcapfuture').show();", False)
                End If
                If rbtnlPrevBiopsy.SelectedValue = "Y" Then
                    RunScript("$('#tdPrevbiopsydetail').show();", False)
                    RunScript("$('#tdcapprev').show();", False)
                End If

                Return
            End If

            ' Rows already held for the same procedure code and serial number are removed first.
            ' Adding twice for one pair leaves a single row with the latest values.
            If Not _dtPathology Is Nothing Then
                If _dtPathology.Rows.Count > 0 Then
                    If _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ").Count > 0 Then
                        Dim rowdele As DataRow()
                        rowdele = _dtPathology.Select("Pdcode='" & hidProcedureCode.Value & "' and ItemSlno='" & hidSerailNo.Value & "' ")
                        If rowdele.Count > 0 Then
                            ' Select returns a separate array, so rows can be removed from the
                            ' table while the loop walks that array.
                            For Each row As DataRow In rowdele
                                _dtPathology.Rows.Remove(row)
                            Next
                        End If

                    End If
                End If
            End If
            ' The values are positional and must follow the column order set in InitializeTable.
            ' The radio values are stored as their "Y"/"N" strings.
            _dtPathology.Rows.Add(hidProcedureCode.Value, hidSerailNo.Value, objPathdata.RequestType, objPathdata.Specimen, objPathdata.ClinicalDetail, objPathdata.Radiologyfinding, objPathdata.PreOperativeFind, rbtnlPrevBiopsy.SelectedValue, objPathdata.PrevBiopsyDetail, rbtnlbiopsy.SelectedValue, objPathdata.futureBiopsyDetail, objPathdata.haematologyDetail, objPathdata.Comments, objPathdata.Pathdate)
            RunScript("ShowError('Info','Request added for saving');", False)
            If rbtnlbiopsy.SelectedValue = "Y" Then
                RunScript("$('#tdbiopsydetail').show();", False)
                RunScript("$('#tdcapfuture').show();", False)
            End If
            If (rbtnlPrevBiopsy.SelectedValue = "Y") Then
                RunScript("$('#tdPrevbiopsydetail').show();", False)
                RunScript("$('#tdcapprev').show();", False)
            End If
            RunScript("setDatePicker();", False)
            RunScript("Adjustpathology();", False)
        Catch ex As Exception
            genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add Pathology Request.');", False)
        End Try

    End Sub
    ''To create a Datatable with columns as defined for conatining data of pathology.
    Sub InitializeTable()
        ' Replaces the session table with a new one that has the fixed pathology columns, so any
        ' requests added before are discarded. btnSavePathRequest_ServerClick adds rows to this
        ' table without creating it.
        Try
            _dtPathology = New DataTable
            ' A new DataTable has no columns, so this block runs every time the method is reached.
            If _dtPathology.Columns.Count = 0 Then
                ' Columns added by name alone are of type String. The date added later in the
                ' Datetime column is therefore stored as text.
                _dtPathology.Columns.Add("Pdcode")
                _dtPathology.Columns.Add("ItemSlno")
                _dtPathology.Columns.Add("ReqType")
                _dtPathology.Columns.Add("Specimen")
                _dtPathology.Columns.Add("ClinicalDetail")
                _dtPathology.Columns.Add("Radiology")
                _dtPathology.Columns.Add("PreOperative")
                _dtPathology.Columns.Add("IsPrevBiopsy")
                _dtPathology.Columns.Add("PrevBiopsyDetail")
                _dtPathology.Columns.Add("IsFuturebiopsy")
                _dtPathology.Columns.Add("FutureBiopsyDet")
                _dtPathology.Columns.Add("Haematology")
                _dtPathology.Columns.Add("Comments")
                _dtPathology.Columns.Add("Datetime")
            End If
        Catch ex As Exception

            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
