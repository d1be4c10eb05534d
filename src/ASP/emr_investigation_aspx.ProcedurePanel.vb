Option Explicit On


Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' The DebuggerNonUserCode attribute makes the debugger step over this builder, and over every
    ''' other builder below that carries it; the DataBinding handlers further down have no such
    ''' attribute and can be stepped into.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidIndex() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the hidden input that holds an index value, starting at "0" so that a read on the
        ' first render gives a numeric string.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ' The page field is assigned before any property is set, so it points to this exact
        ' instance from the moment the builder runs, and code elsewhere on the page can reach the
        ' control through it.
        hidIndex = ctrl
        ' Setting TemplateControl ties the control to this page, so relative paths and resource
        ' lookups resolve against the page.
        ctrl.TemplateControl = Me
        ' The type attribute is written through IAttributeAccessor straight into the control's
        ' attribute collection, the same route the markup parser takes for a tag attribute.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidIndex"
        ctrl.Value = "0"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidInserttemplate() As System.Web.UI.WebControls.Button
        ' hidInserttemplate is a real server Button, not a hidden input, so it posts back and
        ' raises Click like any other button.
        Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
        hidInserttemplate = ctrl
        ctrl.TemplateControl = Me
        ' ApplyStyleSheetSkin applies the page's stylesheet-theme skin, if any, before the ID and
        ' inline style are set, so values assigned after it take precedence over the skin's
        ' values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "hidInserttemplate"
        ' The button is hidden with an inline display:none rather than Visible = False, so its
        ' HTML is still emitted and client script can find and click it; with Visible = False
        ' nothing would be rendered at all.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidPdCode() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidPdCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' The value is set explicitly to an empty string, and setting it before the ID makes no
        ' difference because neither property depends on the other.
        ctrl.Value = ""
        ctrl.ID = "hidPdCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the content container of UpdatePanel1 and runs whenever the panel instantiates its
    ''' content template. It appends children in document order: a span of static markup, then a
    ''' control, then more markup. The sequence of AddParsedSubObject calls is the render order, so
    ''' moving a call moves the control in the HTML and can push it outside the table cell or div
    ''' that the surrounding literals open and close.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
        ' These locals only carry each new control from its builder to the parser; the builders
        ' store the page fields themselves, as the hidIndex, hidInserttemplate and hidPdCode
        ' builders show.
        Dim rbtnlTypeCtrl As System.Web.UI.WebControls.RadioButtonList
        Dim hdnInSchemeCheckCtrl, hdnICDProMapBoolCtrl, hdnSetICDMappingCtrl, hdnShowDescCtrl, hdnRateHideCtrl, hdnSelectedRowCtrl, hdnSelectedIdCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim pICDMapAlertMessageCtrl As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim btnAddUnmappedICDProcCtrl As System.Web.UI.HtmlControls.HtmlInputButton
        Dim pTemplateUnmappedICDProMsgCtrl As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim invgstTemplateCtrl As System.Web.UI.HtmlControls.HtmlButton
        Dim btnAddTempMappedIcdProCtrl As System.Web.UI.HtmlControls.HtmlInputButton
        Dim chkSchemeOnlyCtrl As System.Web.UI.WebControls.CheckBox
        Dim grdItemSelectionCtrl As System.Web.UI.WebControls.GridView
        Dim hidden1Ctrl, hdnInsuranceNoCtrl, hdnSchemeCodeCtrl, hdnRoomCodeCtrl, hdnCVSlnoCtrl, hdnTRSlnoCtrl, hdnBedCodeCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim txtSearchCtrl As System.Web.UI.HtmlControls.HtmlInputText
        Dim hidResultEntryCtrl, hidDurationcheckCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim btnhidItemCommandCtrl As System.Web.UI.HtmlControls.HtmlInputButton
        Dim hiddelecteditemCtrl, hidIndexCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidInserttemplateCtrl As System.Web.UI.WebControls.Button
        Dim hidPdCodeCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim btnSearchCtrl As System.Web.UI.HtmlControls.HtmlInputSubmit
        Dim chkDispAllCtrl As System.Web.UI.WebControls.CheckBox
        Dim btnclosedosageCtrl As System.Web.UI.WebControls.ImageButton
        Dim chkShowAllCtrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim hdnInsSlNoCtrl, hdnChangedCtrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Adding children through IParserAccessor treats them the same way as parsed markup, so
        ' they become child controls of the container in the order they are added.
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' Longer static markup is read from the page's embedded resource instead of being held as
        ' a string literal. The arguments select a span of that resource, so they must stay in
        ' step with it and cannot be edited on their own.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(818, 388, True))
        rbtnlTypeCtrl = __BuildControlrbtnlType()
        parser.AddParsedSubObject(rbtnlTypeCtrl)
        ' This literal closes the cell that holds rbtnlType and opens a cell styled display:none
        ' for the template button, so InvgstTemplate is rendered but not shown.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""background-color: white;display:none;"">" & vbCrLf & "                                            "))
        invgstTemplateCtrl = __BuildControlInvgstTemplate()
        parser.AddParsedSubObject(invgstTemplateCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1206, 293, True))
        txtSearchCtrl = __BuildControltxtSearch()
        parser.AddParsedSubObject(txtSearchCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td  style=""width:5%;"">" & vbCrLf & "                                            "))
        ' btnSearch is created here as an HtmlInputSubmit, and this is the control that the first
        ' async trigger of the panel names.
        btnSearchCtrl = __BuildControlbtnSearch()
        parser.AddParsedSubObject(btnSearchCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1499, 278, True))
        chkDispAllCtrl = __BuildControlchkDispAll()
        parser.AddParsedSubObject(chkDispAllCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1777, 670, True))
        btnclosedosageCtrl = __BuildControlbtnclosedosage()
        parser.AddParsedSubObject(btnclosedosageCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
        chkShowAllCtrl = __BuildControlchkShowAll()
        parser.AddParsedSubObject(chkShowAllCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2447, 586, True))
        hdnInsSlNoCtrl = __BuildControlHdnInsSlNo()
        parser.AddParsedSubObject(hdnInsSlNoCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnChangedCtrl = __BuildControlhdnChanged()
        parser.AddParsedSubObject(hdnChangedCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnInSchemeCheckCtrl = __BuildControlhdnInSchemeCheck()
        parser.AddParsedSubObject(hdnInSchemeCheckCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            " & vbCrLf & "                            "))
        hdnICDProMapBoolCtrl = __BuildControlhdnICDProMapBool()
        parser.AddParsedSubObject(hdnICDProMapBoolCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnSetICDMappingCtrl = __BuildControlhdnSetICDMapping()
        parser.AddParsedSubObject(hdnSetICDMappingCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnShowDescCtrl = __BuildControlhdnShowDesc()
        parser.AddParsedSubObject(hdnShowDescCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnRateHideCtrl = __BuildControlhdnRateHide()
        parser.AddParsedSubObject(hdnRateHideCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnSelectedRowCtrl = __BuildControlhdnSelectedRow()
        parser.AddParsedSubObject(hdnSelectedRowCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
        hdnSelectedIdCtrl = __BuildControlhdnSelectedId()
        parser.AddParsedSubObject(hdnSelectedIdCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3033, 434, True))
        pICDMapAlertMessageCtrl = __BuildControlpICDMapAlertMessage()
        parser.AddParsedSubObject(pICDMapAlertMessageCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3467, 774, True))
        btnAddUnmappedICDProcCtrl = __BuildControlbtnAddUnmappedICDProc()
        parser.AddParsedSubObject(btnAddUnmappedICDProcCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4241, 442, True))
        pTemplateUnmappedICDProMsgCtrl = __BuildControlpTemplateUnmappedICDProMsg()
        parser.AddParsedSubObject(pTemplateUnmappedICDProMsgCtrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4683, 769, True))
        btnAddTempMappedIcdProCtrl = __BuildControlbtnAddTempMappedIcdPro()
        parser.AddParsedSubObject(btnAddTempMappedIcdProCtrl)
        ' Opens divInvgst with a fixed 160px height and hidden vertical overflow. chkSchemeOnly,
        ' the grid and the hidden fields after it render inside this div until the closing literal
        ' that follows hidInserttemplate, and content taller than 160px is clipped rather than
        ' scrolled.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            " & vbCrLf & "                            <div id=""divInvgst"" style=""height: 160px; overflow-y: hidden;"">" & vbCrLf & vbCrLf & "                                        "))
        chkSchemeOnlyCtrl = __BuildControlchkSchemeOnly()
        parser.AddParsedSubObject(chkSchemeOnlyCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        grdItemSelectionCtrl = __BuildControlgrdItemSelection()
        parser.AddParsedSubObject(grdItemSelectionCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidden1Ctrl = __BuildControlHidden1()
        parser.AddParsedSubObject(hidden1Ctrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnInsuranceNoCtrl = __BuildControlhdnInsuranceNo()
        parser.AddParsedSubObject(hdnInsuranceNoCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnSchemeCodeCtrl = __BuildControlhdnSchemeCode()
        parser.AddParsedSubObject(hdnSchemeCodeCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnRoomCodeCtrl = __BuildControlhdnRoomCode()
        parser.AddParsedSubObject(hdnRoomCodeCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnCVSlnoCtrl = __BuildControlhdnCVSlno()
        parser.AddParsedSubObject(hdnCVSlnoCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnTRSlnoCtrl = __BuildControlhdnTRSlno()
        parser.AddParsedSubObject(hdnTRSlnoCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hdnBedCodeCtrl = __BuildControlhdnBedCode()
        parser.AddParsedSubObject(hdnBedCodeCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidResultEntryCtrl = __BuildControlhidResultEntry()
        parser.AddParsedSubObject(hidResultEntryCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidDurationcheckCtrl = __BuildControlhidDurationcheck()
        parser.AddParsedSubObject(hidDurationcheckCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        btnhidItemCommandCtrl = __BuildControlbtnhidItemCommand()
        parser.AddParsedSubObject(btnhidItemCommandCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hiddelecteditemCtrl = __BuildControlhiddelecteditem()
        parser.AddParsedSubObject(hiddelecteditemCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidIndexCtrl = __BuildControlhidIndex()
        parser.AddParsedSubObject(hidIndexCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        "))
        hidInserttemplateCtrl = __BuildControlhidInserttemplate()
        parser.AddParsedSubObject(hidInserttemplateCtrl)
        ' Closes divInvgst. hidPdCode, added next, sits outside the div but still inside the panel
        ' content, so it is re-rendered along with the panel.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                            </div>   " & vbCrLf & "                             "))
        hidPdCodeCtrl = __BuildControlhidPdCode()
        parser.AddParsedSubObject(hidPdCodeCtrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("                        " & vbCrLf & "                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control57() As System.Web.UI.AsyncPostBackTrigger
        ' Each trigger names a control by ID and one of its events; when that event fires on an
        ' asynchronous postback, UpdatePanel1 re-renders. EventName must be an event that the
        ' named control actually exposes, or resolving the trigger fails at run time.
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btnSearch"
        ' ServerClick is the event that HTML server buttons raise, which matches btnSearch being
        ' built as an HtmlInputSubmit.
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "chkDispAll"
        ' chkDispAll is a WebControls CheckBox, so its event here is CheckedChanged.
        trigger.EventName = "CheckedChanged"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btSave"
        trigger.EventName = "Click"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control60() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btCanceleAuth"
        trigger.EventName = "Click"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control61() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        ' SelectedIndexChanged is the RadioButtonList event, so changing the selected type
        ' refreshes the panel.
        trigger.ControlID = "rbtnlType"
        trigger.EventName = "SelectedIndexChanged"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control62() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = New System.Web.UI.AsyncPostBackTrigger()
        ' btnAddTempMappedIcdPro is built as an HtmlInputButton, which is why it uses ServerClick
        ' rather than Click.
        trigger.ControlID = "btnAddTempMappedIcdPro"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control56(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
        Dim searchTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control57()
        __ctrl.Add(searchTrigger)
        Dim dispAllTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control58()
        __ctrl.Add(dispAllTrigger)
        Dim saveTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control59()
        __ctrl.Add(saveTrigger)
        Dim cancelAuthTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control60()
        __ctrl.Add(cancelAuthTrigger)
        Dim typeTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control61()
        __ctrl.Add(typeTrigger)
        Dim addTempMappedTrigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control62()
        __ctrl.Add(addTempMappedTrigger)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As System.Web.UI.UpdatePanel
        Dim ctrl As System.Web.UI.UpdatePanel = New System.Web.UI.UpdatePanel()
        UpdatePanel1 = ctrl
        ' The content is not built at this point. CompiledTemplateBuilder wraps
        ' __BuildControl__control3, and the panel calls it when it instantiates its template,
        ' passing its own content container as the argument.
        ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control3))
        ctrl.ID = "UpdatePanel1"
        ' In Conditional mode the panel re-renders on an asynchronous postback only when one of
        ' its triggers fires, a control inside it posts back (children count as triggers by
        ' default), or code calls Update. Any other partial postback leaves its HTML unchanged.
        ctrl.UpdateMode = System.Web.UI.UpdatePanelUpdateMode.Conditional
        ' The collection passed here belongs to this panel, so the triggers built by
        ' __BuildControl__control56 are attached to UpdatePanel1 itself.
        __BuildControl__control56(ctrl.Triggers)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidProdesc() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' hidProdesc, like hidValidationMessage and hidSlno below, is built without setting
        ' TemplateControl and starts with an explicitly empty Value.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidProdesc = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        ctrl.ID = "hidProdesc"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidValidationMessage() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidValidationMessage = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        ctrl.ID = "hidValidationMessage"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidSlno() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hidSlno = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        ctrl.ID = "hidSlno"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnDecimalVal() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' hdnDecimalVal and the hidden fields that follow it are given no initial Value, so they
        ' carry only what code or the posted form later puts into them.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnDecimalVal = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDecimalVal"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnExtLabRequest() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnExtLabRequest = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnExtLabRequest"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnDigitalPrint() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnDigitalPrint = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDigitalPrint"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnDraft() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnDraft = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDraft"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnPrevDraft() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnPrevDraft = ctrl
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPrevDraft"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivLegendICDMap() As System.Web.UI.HtmlControls.HtmlGenericControl
        ' Builds a legend div with two CSS classes and a tooltip; its only child is a literal that
        ' holds an icon and the label text.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        divLegendICDMap = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "InvLegend ClsLegendLengthICD")
        ctrl.ID = "divLegendICDMap"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "ICD Mapped Investigations")
        ' The literal is added through the div's own IParserAccessor, so it becomes the div's
        ' inner content rather than a sibling of the div.
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                <img src=""../img/Suggestion_Bulb.png"" style=""width: 16px; height: 16px;"" />ICD Mapped Investigations" & vbCrLf & "                                            "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnShowHideRateField() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' hdnShowHideRateField and hdnApplyAll set TemplateControl, unlike the hidden fields built
        ' just before them.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnShowHideRateField = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnShowHideRateField"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnApplyAll() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnApplyAll = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnApplyAll"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control65(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.CssClass = "TableHead"
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control66(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.CssClass = "TableData FS11"
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control70() As System.Web.UI.HtmlControls.HtmlImage
        ' Builds an image with the ID imgInsurance, floated left. It is not stored in a page
        ' field, so each instance exists only inside the container it is added to.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
        ctrl.TemplateControl = Me
        ctrl.ID = "imgInsurance"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control71() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the hidden input txtScheme, whose value comes from data binding rather than from
        ' markup.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtScheme"
        ' The handler is attached to each new instance, so every copy of this control binds
        ' against its own container's data item.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control71
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the Scheme column of the current data item into the hidden input. It runs from the
    ''' DataBinding event, so a data item is available only while the containing row or item is
    ''' being bound.
    ''' </summary>
    Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' BindingContainer is the nearest container that performs binding. The cast requires it to
        ' implement IDataItemContainer and throws InvalidCastException if the control is placed
        ' anywhere else.
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' DataItem is typed as Object, so DataItem("Scheme") is resolved late through the item's
        ' default indexer, and a missing column fails at run time. Convert.ToString turns DBNull
        ' or Nothing into an empty string and formats numbers with the current culture; for
        ' example, a value of 1.5 becomes "1,5" under a culture that uses a comma as its decimal
        ' separator.
        target.Value = System.Convert.ToString(Container.DataItem("Scheme"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control72() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Same pattern as txtScheme, producing the hidden input txtApprovalRequired.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtApprovalRequired"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control72
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads the ApprovalRequired column through the same late-bound lookup and culture-aware
    ''' conversion as the Scheme handler.
    ''' </summary>
    Public Sub __DataBinding__control72(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(Container.DataItem("ApprovalRequired"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control73() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Same pattern, producing the hidden input txtOutletCode.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtOutletCode"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control73
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads the OutletCode column, so a null or DBNull outlet code leaves the hidden input empty.
    ''' </summary>
    Public Sub __DataBinding__control73(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(Container.DataItem("OutletCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control74() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtApprovalStatus"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control74
        Return ctrl
    End Function

    ''' <summary>
    ''' Reads the ApprovalStatus column into txtApprovalStatus in the same way.
    ''' </summary>
    Public Sub __DataBinding__control74(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        target.Value = System.Convert.ToString(Container.DataItem("ApprovalStatus"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control75() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtBilledStatus"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control75
        Return ctrl
    End Function

    ''' <summary>
    ''' The column read here is Billed, which differs from the control ID txtBilledStatus, so a
    ''' search for either name alone will not find both.
    ''' </summary>
    Public Sub __DataBinding__control75(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
        ' A Boolean column value of True is converted to the string "True", and a DBNull value is
        ' converted to an empty string.
        target.Value = System.Convert.ToString(Container.DataItem("Billed"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control76() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the hidden input hdnStatus in the same way as the inputs above, with its value
        ' supplied during data binding.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnStatus"
        ' The DataBinding handler is attached per instance, so each copy of hdnStatus takes its
        ' value from its own container when DataBind reaches it.
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control76
        Return ctrl
    End Function
End Class
End Namespace
