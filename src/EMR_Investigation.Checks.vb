' Partial page code that adjusts the investigation form on the browser through jQuery snippets
' passed to RunScript. The visit number, patient number and doctor code are read from the request
' each time, for the editability check, for visit and customer lookups and for the insured amount.
' One routine locks the whole form when the visit cannot be edited. Another marks remarks boxes as
' mandatory row by row. A third turns the credit-limit warning on or off.
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.IO
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Utility.Framework

Partial Class EMR_Investigation
    Inherits System.Web.UI.Page


    Private Sub DisableControls()
        Try

            ' When the visit is not editable, every input, select and textarea is disabled on the
            ' client side, along with the print and save buttons.
            Dim objOpBLL As New OpConsultBLL()
            If objOpBLL.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode")) = False Then
                RunScript("   $('input, select,  textarea, #btnPrint, #btnSave').attr('disabled','disabled'); ", True)
            End If

        Catch ex As Exception
            ' A failure in the check is logged with the method name and raw URL, is not rethrown,
            ' and leaves the controls enabled.
            Dim genFunc As GenFunction = New GenFunction()
            genFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Private Sub CheckRemarksrequired()
        Dim objInvestigationBLL As InvestigationBLL
        Dim pdCode, Remarksrequired As String
        For x As Integer = 0 To grdItem.Rows.Count - 1
            ' A new InvestigationBLL is created for each row, and each row's hidden item code is
            ' looked up on its own.
            objInvestigationBLL = New InvestigationBLL
            pdCode = CType(grdItem.Rows(x).FindControl("txtPdCode"), HtmlControls.HtmlInputHidden).Value
            Remarksrequired = objInvestigationBLL.CheckRemarksRequired(pdCode)

            ' Only an exact "Y" marks the remarks box; the class attribute is set to the given
            ' value.
            If Remarksrequired = "Y" Then
                CType(grdItem.Rows(x).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Attributes.Add("class", " Dictionary Mandatory")
            End If
        Next
    End Sub

    ' called to put the credit warning on the browser page
    Private Sub CheckCreditLimit()
        Dim objInvestigationBLL As InvestigationBLL
        Dim objGenFunction As GenFunction = New GenFunction()
        objInvestigationBLL = New InvestigationBLL
        Dim strCreditLimit As String
        Dim strCustomer As String
        Dim visitDate As Date = New Date()
        Dim InsuredAmount As String = ""


        Dim IsInsuredPatient As Boolean
        Dim VisitDto As New VisitDto
        Dim bllVisit As New VisitBLL

        VisitDto = bllVisit.GetVisit(Request("VisitNo"), Request("Pt_no"), Request("DoCode"), "")
        If VisitDto.InsuranceNo.Length > 0 Then
            IsInsuredPatient = True
        Else
            IsInsuredPatient = False
        End If

        Try
            ' With CreditCheck "Y", the business layer decides: a returned "A" or "B" shows the
            ' pulsing warning, and any other value clears it.
            If Request("CreditCheck") = "Y" Then
                objGenFunction.ConvertToDate(Request("VisitDate"), visitDate, "dd/MM/yyyy")
                strCustomer = objInvestigationBLL.GetCustomer(Request("VisitNo"), Request("Pt_no"), Request("DoCode"))
                strCreditLimit = objInvestigationBLL.GetPatientCreditLimit(Request("Pt_no"), strCustomer, visitDate, txtTotalSchemeAmount.Value) ' get warning if exist
                If strCreditLimit = "A" Or strCreditLimit = "B" Then
                    RunScript("$('#MaxLimitDiv').addClass('MaxLimit');", True)
                    RunScript("$('#MaxLimitDiv').effect('pulsate',3000);", True)
                Else
                    RunScript("$('#MaxLimitDiv').removeClass('MaxLimit');", True)
                End If
            Else
                objGenFunction.ConvertToDate(Request("VisitDate"), visitDate, "dd/MM/yyyy")
                If Request("OrderFrom") <> "INS" Then
                    InsuredAmount = objInvestigationBLL.GetInsuredAmount("LAB", Request("VisitNo"), Request("Pt_no"), Request("DoCode"))
                End If

                ' Commas are stripped before Val, so a scheme total of "1,250.50" plus an insured
                ' amount of "300" gives 1550.5. An empty insured amount, as with OrderFrom "INS",
                ' adds 0.
                Dim dblTotalCreditLimit As Double = Val(txtTotalSchemeAmount.Value.Replace(",", "")) + Val(InsuredAmount)

                ' The label text is compared as a number. For example, a limit of "1500" against
                ' 1550.5 shows the warning, while a limit of 0 never does.
                If lblMaxCreditLimit.Text < dblTotalCreditLimit And lblMaxCreditLimit.Text > 0 Then
                    RunScript("$('#MaxLimitDiv').addClass('MaxLimit');", True)
                    RunScript("$('#MaxLimitDiv').effect('pulsate',3000);", True)
                Else
                    RunScript("$('#MaxLimitDiv').removeClass('MaxLimit');", True)
                End If
            End If
        Catch ex As Exception
            ' Any exception in either branch is only logged, and the warning keeps its earlier
            ' state.
            objGenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
