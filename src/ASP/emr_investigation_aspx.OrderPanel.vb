Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' Billed amount label. The skin is applied from the page before the ID is set, and the parsed
    ''' literal gives an initial Text of "0.00".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblBilledAmt() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label
        ctrl = New Global.System.Web.UI.WebControls.Label()
        Me.lblBilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "lblBilledAmt"
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Total billed amount label, hidden with display:none and starting at "0.00", like the total
    ''' unbilled label in the grid file.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblTotalBilledAmt() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label
        ctrl = New Global.System.Web.UI.WebControls.Label()
        Me.lblTotalBilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "lblTotalBilledAmt"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden amount field with an initial value of "0.00". If client script never changes it, a
    ''' postback returns "0.00" and not an empty string.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtUnbAmtOther() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.txtUnbAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtUnbAmtOther"
        ctrl.Value = "0.00"
        Return ctrl
    End Function

    ''' <summary>
    ''' Billed-other amount field, also starting at "0.00", so a numeric parse on postback has a
    ''' value to work with.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtBilledAmtOther() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.txtBilledAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtBilledAmtOther"
        ctrl.Value = "0.00"
        Return ctrl
    End Function

    ''' <summary>
    ''' Scheme-other amount field with the same "0.00" initial value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtSchemeAmtOther() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.txtSchemeAmtOther = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtSchemeAmtOther"
        ctrl.Value = "0.00"
        Return ctrl
    End Function

    ''' <summary>
    ''' Scheme amount field, initialised to "0.00".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtSchemeAmount() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.txtSchemeAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtSchemeAmount"
        ctrl.Value = "0.00"
        Return ctrl
    End Function

    ''' <summary>
    ''' Total scheme amount field, initialised to "0.00". It is the last of the five amount fields
    ''' added in a row in __BuildControl__control63.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtTotalSchemeAmount() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.txtTotalSchemeAmount = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtTotalSchemeAmount"
        ctrl.Value = "0.00"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field hdntimeperiod with no initial value, added as the final control of
    ''' UpdatePanel2's content.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdntimeperiod() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdntimeperiod = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdntimeperiod"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content template of UpdatePanel2, with children in render order. It starts with resource
    ''' literal 7338/2721 and the ICD legend div, then the rate and apply-all hidden flags. Next
    ''' come the nested upditem panel with the grid, hidProStatus and dpSelect, and then DivTemp,
    ''' the two textareas, hdnOpnKey and cmbLab. It ends with the amount labels, the five amount
    ''' hidden fields and hdntimeperiod. Every page field assigned by these builders stays Nothing
    ''' until UpdatePanel2 instantiates this template. Each resource literal depends on the string
    ''' resource pointer set in FrameworkInitialize.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control63(ByVal __ctrl As Global.System.Web.UI.Control)

        Dim parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)

        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7338, 2721, True))

        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl3 = Me.__BuildControldivLegendICDMap

        parser.AddParsedSubObject(__ctrl3)

        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10059, 536, True))

        Dim __ctrl14 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl14 = Me.__BuildControlhdnShowHideRateField

        parser.AddParsedSubObject(__ctrl14)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            "))

        Dim __ctrl15 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl15 = Me.__BuildControlhdnApplyAll

        parser.AddParsedSubObject(__ctrl15)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            "))

        Dim __ctrl16 As Global.System.Web.UI.UpdatePanel

        ' upditem is nested inside UpdatePanel2. A partial refresh of UpdatePanel2 therefore
        ' re-renders the nested panel and its grid as well.
        __ctrl16 = Me.__BuildControlupditem

        parser.AddParsedSubObject(__ctrl16)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            "))

        Dim __ctrl17 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl17 = Me.__BuildControlhidProStatus

        parser.AddParsedSubObject(__ctrl17)

        ' Resource literal at offset 10595, length 516, placed between hidProStatus and the
        ' dpSelect dropdown.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10595, 516, True))

        Dim __ctrl18 As Global.System.Web.UI.HtmlControls.HtmlSelect

        __ctrl18 = Me.__BuildControldpSelect

        parser.AddParsedSubObject(__ctrl18)

        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11111, 345, True))

        Dim __ctrl19 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl19 = Me.__BuildControlDivTemp

        parser.AddParsedSubObject(__ctrl19)

        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11456, 275, True))

        Dim __ctrl20 As Global.System.Web.UI.HtmlControls.HtmlTextArea

        __ctrl20 = Me.__BuildControltxtOtherInvgst

        parser.AddParsedSubObject(__ctrl20)

        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11731, 423, True))

        Dim __ctrl21 As Global.System.Web.UI.HtmlControls.HtmlTextArea

        __ctrl21 = Me.__BuildControltxtComment

        parser.AddParsedSubObject(__ctrl21)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "                                    "))

        Dim __ctrl22 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl22 = Me.__BuildControlhdnOpnKey

        parser.AddParsedSubObject(__ctrl22)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "                                    "))

        Dim __ctrl23 As Global.System.Web.UI.WebControls.DropDownList

        __ctrl23 = Me.__BuildControlcmbLab

        parser.AddParsedSubObject(__ctrl23)

        ' Resource literal at offset 12154, length 626, between the lab dropdown and the unbilled
        ' amount label.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12154, 626, True))

        Dim __ctrl24 As Global.System.Web.UI.WebControls.Label

        __ctrl24 = Me.__BuildControllblUnbilledAmt

        parser.AddParsedSubObject(__ctrl24)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                <br />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "                                                "))

        Dim __ctrl25 As Global.System.Web.UI.WebControls.Label

        __ctrl25 = Me.__BuildControllblTotalUnbilledAmt

        parser.AddParsedSubObject(__ctrl25)

        ' Resource literal at offset 12780, length 417, separating the unbilled label pair from
        ' the billed label pair.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12780, 417, True))

        Dim __ctrl26 As Global.System.Web.UI.WebControls.Label

        __ctrl26 = Me.__BuildControllblBilledAmt

        parser.AddParsedSubObject(__ctrl26)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                <br />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "                                                "))

        Dim __ctrl27 As Global.System.Web.UI.WebControls.Label

        __ctrl27 = Me.__BuildControllblTotalBilledAmt

        parser.AddParsedSubObject(__ctrl27)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        Dim __ctrl28 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl28 = Me.__BuildControltxtUnbAmtOther

        parser.AddParsedSubObject(__ctrl28)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        Dim __ctrl29 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl29 = Me.__BuildControltxtBilledAmtOther

        parser.AddParsedSubObject(__ctrl29)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        Dim __ctrl30 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl30 = Me.__BuildControltxtSchemeAmtOther

        parser.AddParsedSubObject(__ctrl30)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        Dim __ctrl31 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl31 = Me.__BuildControltxtSchemeAmount

        parser.AddParsedSubObject(__ctrl31)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                "))

        Dim __ctrl32 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl32 = Me.__BuildControltxtTotalSchemeAmount

        parser.AddParsedSubObject(__ctrl32)

        ' Resource literal at offset 13197, length 1507, placed after the five amount fields and
        ' before hdntimeperiod.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13197, 1507, True))

        Dim __ctrl33 As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl33 = Me.__BuildControlhdntimeperiod

        parser.AddParsedSubObject(__ctrl33)

        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                "))

    End Sub

    ''' <summary>
    ''' Async trigger on grdItemSelection's RowCommand. The ControlID is resolved by ID when the
    ''' trigger is used, so a control with that ID must exist where the panel can find it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control192() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As Global.System.Web.UI.AsyncPostBackTrigger
        ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
        ctrl.ControlID = "grdItemSelection"
        ctrl.EventName = "RowCommand"
        Return ctrl
    End Function

    ''' <summary>
    ''' Async trigger on grdItem's RowCommand. grdItem sits inside the nested upditem panel within
    ''' UpdatePanel2.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control193() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As Global.System.Web.UI.AsyncPostBackTrigger
        ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
        ctrl.ControlID = "grdItem"
        ctrl.EventName = "RowCommand"
        Return ctrl
    End Function

    ''' <summary>
    ''' btSave's Click posts back asynchronously and refreshes UpdatePanel2. This pairs with
    ''' UseSubmitBehavior = False on that button.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control194() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As Global.System.Web.UI.AsyncPostBackTrigger
        ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
        ctrl.ControlID = "btSave"
        ctrl.EventName = "Click"
        Return ctrl
    End Function

    ''' <summary>
    ''' Trigger for btnCeed. Unlike the other four triggers, it sets no EventName.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control195() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As Global.System.Web.UI.AsyncPostBackTrigger
        ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
        ctrl.ControlID = "btnCeed"
        Return ctrl
    End Function

    ''' <summary>
    ''' btnSearch is tied to its ServerClick event, the event name used by the HtmlControls buttons,
    ''' not Click.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control196() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim ctrl As Global.System.Web.UI.AsyncPostBackTrigger
        ctrl = New Global.System.Web.UI.AsyncPostBackTrigger()
        ctrl.ControlID = "btnSearch"
        ctrl.EventName = "ServerClick"
        Return ctrl
    End Function

    ''' <summary>
    ''' Registers the five triggers. Each one makes its control's event refresh UpdatePanel2 through
    ''' an async postback.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control191(ByVal __ctrl As Global.System.Web.UI.UpdatePanelTriggerCollection)

        Dim __ctrl1 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control192

        __ctrl.Add(__ctrl1)

        Dim __ctrl2 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control193

        __ctrl.Add(__ctrl2)

        Dim __ctrl3 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control194

        __ctrl.Add(__ctrl3)

        Dim __ctrl4 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control195

        __ctrl.Add(__ctrl4)

        Dim __ctrl5 As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control196

        __ctrl.Add(__ctrl5)

    End Sub

    ''' <summary>
    ''' UpdateMode Conditional means UpdatePanel2 re-renders on an async postback only when one of
    ''' its triggers fires, a child control posts back (ChildrenAsTriggers defaults to true) or
    ''' Update is called. The ContentTemplate is assigned before the ID and the triggers are set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlUpdatePanel2() As Global.System.Web.UI.UpdatePanel
        Dim ctrl As Global.System.Web.UI.UpdatePanel
        ctrl = New Global.System.Web.UI.UpdatePanel()
        Me.UpdatePanel2 = ctrl
        ctrl.ContentTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control63))
        ctrl.ID = "UpdatePanel2"
        ctrl.UpdateMode = Global.System.Web.UI.UpdatePanelUpdateMode.Conditional
        Me.__BuildControl__control191(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' HtmlGenericControl("label") renders a label element holding the caption text. It has no for
    ''' attribute, so it is not linked to lblMaxCreditLimit.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlcapMaxcreditLimit() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        Me.capMaxcreditLimit = ctrl
        ctrl.ID = "capMaxcreditLimit"
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    Maximum Credit Limit :"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Bold credit limit value, starting at "0.00" from its parsed literal.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblMaxCreditLimit() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label
        ctrl = New Global.System.Web.UI.WebControls.Label()
        Me.lblMaxCreditLimit = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "lblMaxCreditLimit"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "font-weight: bold")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Count label, drawn in bold white text and starting at "0".
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblProCount() As Global.System.Web.UI.WebControls.Label
        Dim ctrl As Global.System.Web.UI.WebControls.Label
        ctrl = New Global.System.Web.UI.WebControls.Label()
        Me.lblProCount = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "lblProCount"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "font-weight: bold; padding-left: 1px; padding-right: 1px; color: rgba(255,255,255,1);")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("0"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden counterpart of lblProCount. It has no initial value, so it posts back empty until it
    ''' is set.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnProCount() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnProCount = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnProCount"
        Return ctrl
    End Function

    ''' <summary>
    ''' btnCeed is hidden at first with display:none. Its ID is the ControlID of the trigger built
    ''' in __BuildControl__control195, so renaming it means updating that trigger too.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnCeed() As Global.System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlButton
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlButton()
        Me.btnCeed = ctrl
        ctrl.ID = "btnCeed"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "Reffered Legend LGShadow clsop")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight: normal; float: none !important; cursor: pointer; display: none;")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                CEED Response"))
        Return ctrl
    End Function

    ''' <summary>
    ''' E-mail button. Disabled = True renders the disabled attribute, so it cannot be clicked until
    ''' it is enabled. Type button prevents form submission. Alt+M is bound through accesskey m. The
    ''' inner HTML adds the e-mail and WhatsApp images, and the span with class clsDigitalbill wraps
    ''' the WhatsApp part.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnEmailReq() As Global.System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlButton
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlButton()
        Me.btnEmailReq = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnEmailReq"
        ctrl.Disabled = True
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", "E-Mail[Alt+M]")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "m")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                    <img src=""../img/email-icon.png"" alt="""" style=""width: 16px;"" />E-Mai" & _
                "l<span class=""clsDigitalbill""> \<img src=""../img/whatsapp.png"" alt="""" style=""width: 20" & _
                "px;"" class=""clsDigitalbill""  />Whatsapp</span>"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Print button, disabled at first and set to type button. The Alt+P shown in its text has no
    ''' accesskey attribute in this builder.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnShowPrint() As Global.System.Web.UI.HtmlControls.HtmlButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlButton
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlButton()
        Me.btnShowPrint = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnShowPrint"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.Disabled = True
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              <img src=""../Img/print.png"" />Print [Alt+P]"))
        Return ctrl
    End Function

    ''' <summary>
    ''' UseSubmitBehavior = False renders the Save button as type="button", which posts back through
    ''' the page's __doPostBack script and not through native form submission. Its Click is
    ''' registered as an async trigger for UpdatePanel2.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtSave() As Global.System.Web.UI.WebControls.Button
        Dim ctrl As Global.System.Web.UI.WebControls.Button
        ctrl = New Global.System.Web.UI.WebControls.Button()
        Me.btSave = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btSave"
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Save [Alt+S]"
        ctrl.UseSubmitBehavior = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Cancel eAuth button, hidden with display:none. It uses the same script-based postback as
    ''' Save but is not one of UpdatePanel2's triggers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtCanceleAuth() As Global.System.Web.UI.WebControls.Button
        Dim ctrl As Global.System.Web.UI.WebControls.Button
        ctrl = New Global.System.Web.UI.WebControls.Button()
        Me.btCanceleAuth = ctrl
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "btCanceleAuth"
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Cancel eAuth"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", " display: none;")
        ctrl.UseSubmitBehavior = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field confirm_value, created empty at page level and assigned to the confirm_value
    ''' field.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlconfirm_value() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.confirm_value = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "confirm_value"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field hdnprocdate, created with no initial value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnprocdate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnprocdate = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnprocdate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field hdnToothNoEntry, created with no initial value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnToothNoEntry() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnToothNoEntry = ctrl
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnToothNoEntry"
        Return ctrl
    End Function

    ''' <summary>
    ''' Confirmation container, hidden with display:none. Its title attribute is "Confirmation", and
    ''' its only content is whitespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControldivconfirmInsFile() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        Me.divconfirmInsFile = ctrl
        ctrl.ID = "divconfirmInsFile"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", "Confirmation")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 20%; text-align: center; padding-top: 3%; padding-bottom: 2%; font-size: 12px" & _
                "; font-weight: bold; display: none;")
        Dim parser As Global.System.Web.UI.IParserAccessor = CType(ctrl, Global.System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Request type option: value C, shown as Cytology.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control199() As Global.System.Web.UI.WebControls.ListItem
        Dim ctrl As Global.System.Web.UI.WebControls.ListItem
        ctrl = New Global.System.Web.UI.WebControls.ListItem()
        ctrl.Text = "Cytology"
        ctrl.Value = "C"
        Return ctrl
    End Function

    ''' <summary>
    ''' Request type option: value B, shown as Biopsy.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control200() As Global.System.Web.UI.WebControls.ListItem
        Dim ctrl As Global.System.Web.UI.WebControls.ListItem
        ctrl = New Global.System.Web.UI.WebControls.ListItem()
        ctrl.Text = "Biopsy"
        ctrl.Value = "B"
        Return ctrl
    End Function

    ''' <summary>
    ''' Request type option: value M, shown as Bone Marrow.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control201() As Global.System.Web.UI.WebControls.ListItem
        Dim ctrl As Global.System.Web.UI.WebControls.ListItem
        ctrl = New Global.System.Web.UI.WebControls.ListItem()
        ctrl.Text = "Bone Marrow"
        ctrl.Value = "M"
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds the options in the order Cytology, Biopsy, Bone Marrow, which is the order they render
    ''' in the horizontal list.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control198(ByVal __ctrl As Global.System.Web.UI.WebControls.ListItemCollection)

        Dim __ctrl1 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control199

        __ctrl.Add(__ctrl1)

        Dim __ctrl2 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control200

        __ctrl.Add(__ctrl2)

        Dim __ctrl3 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control201

        __ctrl.Add(__ctrl3)

    End Sub

    ''' <summary>
    ''' None of the three items is marked Selected. The list starts with SelectedIndex -1 and an
    ''' empty SelectedValue until the user picks one. The Mandatory CSS class is set through
    ''' CssClass.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlrbtnlrequesttype() As Global.System.Web.UI.WebControls.RadioButtonList
        Dim ctrl As Global.System.Web.UI.WebControls.RadioButtonList
        ctrl = New Global.System.Web.UI.WebControls.RadioButtonList()
        Me.rbtnlrequesttype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "rbtnlrequesttype"
        ctrl.RepeatDirection = Global.System.Web.UI.WebControls.RepeatDirection.Horizontal
        ctrl.CssClass = "Mandatory"
        Me.__BuildControl__control198(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Specimen box with a browser-side limit of 1000 characters.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtSpecimen() As Global.System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea()
        Me.txtSpecimen = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtSpecimen"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "1000")
        Return ctrl
    End Function

    ''' <summary>
    ''' The readonly attribute is given an empty value, and its presence alone makes the textarea
    ''' read-only in the browser. The maxlength of 1000 still applies.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtDiagnosis() As Global.System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea()
        Me.txtDiagnosis = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtDiagnosis"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "1000")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "")
        Return ctrl
    End Function

    ''' <summary>
    ''' Clinical detail box with a browser-side limit of 4000 characters.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtClinicaldetail() As Global.System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea()
        Me.txtClinicaldetail = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtClinicaldetail"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "4000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Radiology findings box with a browser-side limit of 2000 characters.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtRadioFindings() As Global.System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea()
        Me.txtRadioFindings = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtRadioFindings"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "2000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Pre-operative box with a browser-side limit of 4000 characters.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtPreoperative() As Global.System.Web.UI.HtmlControls.HtmlTextArea
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlTextArea
        ctrl = New Global.System.Web.UI.HtmlControls.HtmlTextArea()
        Me.txtPreoperative = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtPreoperative"
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%;")
        CType(ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "4000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Option Y, shown as Yes, for the previous-biopsy list.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control203() As Global.System.Web.UI.WebControls.ListItem
        Dim ctrl As Global.System.Web.UI.WebControls.ListItem
        ctrl = New Global.System.Web.UI.WebControls.ListItem()
        ctrl.Text = "Yes"
        ctrl.Value = "Y"
        Return ctrl
    End Function

    ''' <summary>
    ''' Option N, shown as No, and marked Selected, so the list starts on No.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control204() As Global.System.Web.UI.WebControls.ListItem
        Dim ctrl As Global.System.Web.UI.WebControls.ListItem
        ctrl = New Global.System.Web.UI.WebControls.ListItem()
        ctrl.Text = "No"
        ctrl.Value = "N"
        ctrl.Selected = True
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds Yes before No. Because the No item is pre-selected, SelectedIndex is 1 when the page is
    ''' first built.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control202(ByVal __ctrl As Global.System.Web.UI.WebControls.ListItemCollection)

        Dim __ctrl1 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control203

        __ctrl.Add(__ctrl1)

        Dim __ctrl2 As Global.System.Web.UI.WebControls.ListItem = Me.__BuildControl__control204

        __ctrl.Add(__ctrl2)

    End Sub

    ''' <summary>
    ''' Horizontal Yes/No list for previous biopsy. It has no Mandatory class, unlike
    ''' rbtnlrequesttype, and it starts with No selected through __BuildControl__control204.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlrbtnlPrevBiopsy() As Global.System.Web.UI.WebControls.RadioButtonList
        Dim ctrl As Global.System.Web.UI.WebControls.RadioButtonList
        ctrl = New Global.System.Web.UI.WebControls.RadioButtonList()
        Me.rbtnlPrevBiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me.Page)
        ctrl.ID = "rbtnlPrevBiopsy"
        ctrl.RepeatDirection = Global.System.Web.UI.WebControls.RepeatDirection.Horizontal
        Me.__BuildControl__control202(ctrl.Items)
        Return ctrl
    End Function

End Class
End Namespace
