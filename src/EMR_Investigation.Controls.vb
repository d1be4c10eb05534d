Imports System.Web.UI.WebControls
Imports BaseC
Imports Factory
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports System.Net.Sockets
Imports System.Web.Services.Protocols
Imports System.Web
Imports System.Web.HttpContext

Partial Public Class EMR_Investigation
    Inherits System.Web.UI.Page

#Region "ControlDeclaration"
    ''' <summary>
    ''' ASP.NET AJAX allows exactly one ScriptManager per page, and the UpdatePanels and
    ''' UpdateProgress declared here need it to do partial postbacks.
    ''' </summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    ''' <summary>
    ''' The UpdateProgress shows its content while an asynchronous postback from an UpdatePanel is
    ''' pending. It works only through the page's single ScriptManager.
    ''' </summary>
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' An HtmlGenericControl stands for any server-side element (div, span, p, ...). Code changes
    ''' its text through InnerText or InnerHtml and hides it through Visible.
    ''' </summary>
    Protected WithEvents lblTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden inputs like this one carry values between browser script and server code. Their
    ''' values are read back from the posted form on each postback, not from view state.
    ''' </summary>
    Protected WithEvents hdnActualRate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' After a successful discharge save, SelectedValue goes through Val and then to LoadItems. An
    ''' empty or non-numeric value therefore reaches LoadItems as 0.
    ''' </summary>
    Protected WithEvents rbtnlType As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents InvgstTemplate As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents txtSearch As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSearch As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    ''' <summary>
    ''' This is a WebControls CheckBox, unlike the HtmlInputCheckBox fields. It raises
    ''' CheckedChanged on its own only when AutoPostBack is set, and Checked is read from the posted
    ''' form.
    ''' </summary>
    Protected WithEvents chkDispAll As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents btnclosedosage As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents chkShowAll As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents HdnInsSlNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' SaveDischargeInvestigation writes "0" here in two cases: when there is nothing to save, and
    ''' after a successful save. A failed save leaves the value posted by the browser.
    ''' </summary>
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnInSchemeCheck As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnICDProMapBool As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSetICDMapping As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnShowDesc As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnRateHide As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSelectedRow As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSelectedId As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents pICDMapAlertMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnAddUnmappedICDProc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents pTemplateUnmappedICDProMsg As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnAddTempMappedIcdPro As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents chkSchemeOnly As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' Each GridView keeps its rows in view state across postbacks, so the grid's controls exist
    ''' again on postback before any event handler runs.
    ''' </summary>
    Protected WithEvents grdItemSelection As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents Hidden1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnInsuranceNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSchemeCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnRoomCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCVSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnTRSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnBedCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidResultEntry As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidDurationcheck As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnhidItemCommand As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hiddelecteditem As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidIndex As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Despite the hid prefix, this is a server Button, not a hidden input. It raises a Click
    ''' postback rather than holding a value.
    ''' </summary>
    Protected WithEvents hidInserttemplate As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hidPdCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Controls inside an UpdatePanel are re-rendered only when that panel refreshes. A server-side
    ''' change to a control outside it will not show after a partial postback.
    ''' </summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents hidProdesc As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidValidationMessage As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' This value is the digit count that SaveDischargeInvestigation passes to FormatNumber when it
    ''' rounds hdnActualRate before comparing it with a row's rate.
    ''' </summary>
    Protected WithEvents hdnDecimalVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnExtLabRequest As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDigitalPrint As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDraft As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnPrevDraft As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divLegendICDMap As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdnShowHideRateField As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnApplyAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Each row holds HTML inputs that the save code finds by ID with FindControl, such as
    ''' txtPdCode, txtfuturedate, txtQty, txtRate and hdnStatus. A row hidden on the server still
    ''' posts back and is saved with Removed set to True.
    ''' </summary>
    Protected WithEvents grdItem As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents upditem As Global.System.Web.UI.UpdatePanel
    Protected WithEvents hidProStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The save maps the selected index to a priority: index 0 gives "L" and index 1 gives "H". Any
    ''' other index leaves Priority unset on the DischargeInvestigationDTO.
    ''' </summary>
    Protected WithEvents dpSelect As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents DivTemp As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtOtherInvgst As Global.System.Web.UI.HtmlControls.HtmlTextArea
    ''' <summary>
    ''' A blank grid can still be saved when this text area holds non-space text. The comment goes
    ''' to SaveDischrgeInvgst both in the header DTO and as a separate argument.
    ''' </summary>
    Protected WithEvents txtComment As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents hdnOpnKey As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents cmbLab As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Unlike hidden inputs, a Label's Text is not posted by the browser. It survives postbacks
    ''' only through view state.
    ''' </summary>
    Protected WithEvents lblUnbilledAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblTotalUnbilledAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblBilledAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblTotalBilledAmt As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Despite the txt prefix, these amount fields are hidden inputs. The browser posts their
    ''' values back and no text box is shown.
    ''' </summary>
    Protected WithEvents txtUnbAmtOther As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtBilledAmtOther As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSchemeAmtOther As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSchemeAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The save compares this value with lblMaxCreditLimit using CDbl, so both must hold numeric
    ''' text. Non-numeric text throws, and the save's Catch reports it as a failed save.
    ''' </summary>
    Protected WithEvents txtTotalSchemeAmount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdntimeperiod As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents capMaxcreditLimit As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' For an insurance row (txtScheme "I"), approval is forced when this limit is above 0 and
    ''' below txtTotalSchemeAmount. For example, limit 5000 and total 6000 force approval, while a
    ''' limit of 0 never forces it.
    ''' </summary>
    Protected WithEvents lblMaxCreditLimit As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblProCount As Global.System.Web.UI.WebControls.Label
    Protected WithEvents hdnProCount As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCeed As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnEmailReq As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnShowPrint As Global.System.Web.UI.HtmlControls.HtmlButton
    ''' <summary>
    ''' Whatever the save's outcome, its Finally block sends script that removes the disabled
    ''' attribute from the element with id btSave. The button is therefore re-enabled after every
    ''' attempt.
    ''' </summary>
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btCanceleAuth As Global.System.Web.UI.WebControls.Button
    Protected WithEvents confirm_value As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnprocdate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnToothNoEntry As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divconfirmInsFile As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' The pathology add is refused while no item is selected. ClearpathRequestForm clears the
    ''' selection after a request is added.
    ''' </summary>
    Protected WithEvents rbtnlrequesttype As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtSpecimen As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtDiagnosis As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtClinicaldetail As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtRadioFindings As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtPreoperative As Global.System.Web.UI.HtmlControls.HtmlTextArea
    ''' <summary>
    ''' The pathology code reads "Y" from this list as a previous biopsy. On "Y" it sends script to
    ''' show the previous-biopsy detail cells again after the postback.
    ''' </summary>
    Protected WithEvents rbtnlPrevBiopsy As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtPrevBiopsy As Global.System.Web.UI.HtmlControls.HtmlTextArea
    ''' <summary>
    ''' ClearpathRequestForm sets this list, like the previous-biopsy list, to "N", so both lists
    ''' need an item with that value. "Y" marks a future biopsy and re-shows its detail cells.
    ''' </summary>
    Protected WithEvents rbtnlbiopsy As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtBiopsyDetails As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtHaematology As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtothers As Global.System.Web.UI.HtmlControls.HtmlTextArea
    ''' <summary>
    ''' ClearpathRequestForm fills this field in the "dd/MM/yyyy hh:mm tt" invariant format, and the
    ''' pathology add parses it with the same pattern. Both sides must keep that format in step.
    ''' </summary>
    Protected WithEvents txtDatetime As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnaddTemplate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Its ServerClick is bound through WithEvents and a Handles clause on
    ''' btnSavePathRequest_ServerClick. Renaming the field breaks that binding.
    ''' </summary>
    Protected WithEvents btnSavePathRequest As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Together with hidSerailNo, this value keys a pathology request row. Adding a request again
    ''' for the same pair replaces the earlier row instead of adding a second one.
    ''' </summary>
    Protected WithEvents hidProcedureCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidSerailNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCloseRequest As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnDSUser As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel4 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents txttemplateDesc As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkPrivateTemplate As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents divAddTemplate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Web Forms allows only one server-side form per page, so every server control above must sit
    ''' inside this form in the markup.
    ''' </summary>
    Protected WithEvents Laboratory As Global.System.Web.UI.HtmlControls.HtmlForm
#End Region

    ''' <summary>
    ''' Class-level Dim fields are Private, and a new page instance is created for each request.
    ''' These values start fresh on every postback unless code reloads them.
    ''' </summary>
    Dim CreditStatus As String = ""
    ''' <summary>
    ''' Defaults to 0 until code on the page sets it.
    ''' </summary>
    Dim _decimalCount As Decimal
    Dim EnableCeed As String = ""
    Dim EnableWinsoft As String = ""
    ''' <summary>
    ''' A new GenFunction is created for each request, along with the page instance.
    ''' </summary>
    Dim _genFun As New GenFunction()

    ''' <summary>
    ''' ASP.NET builds the page through a public parameterless constructor, so this one must stay
    ''' public and take no arguments.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
