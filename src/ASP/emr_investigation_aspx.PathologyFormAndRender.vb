Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation
    
    ''' <summary>
    ''' Builds the previous-biopsy text area and stores it in the page's txtPrevBiopsy field before
    ''' configuring it. Page code therefore works with the same instance that goes into the panel.
    ''' The 4000 limit is only an HTML attribute on a textarea, so the browser applies it, and
    ''' nothing in this method checks the posted length.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPrevBiopsy() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtPrevBiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtPrevBiopsy"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the "Yes" choice with posted value "Y". It is not marked selected, so the list's
    ''' default comes from the "No" item built next.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control206() As ListItem
        Dim item As ListItem = New ListItem()
        item.Text = "Yes"
        item.Value = "Y"
        Return item
    End Function

    ''' <summary>
    ''' Creates the "No" choice with value "N" and marks it selected, so a fresh form shows "No"
    ''' until the user or script changes it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control207() As ListItem
        Dim item As ListItem = New ListItem()
        item.Text = "No"
        item.Value = "N"
        item.Selected = True
        Return item
    End Function

    ''' <summary>
    ''' Fills a list's item collection in a fixed order, Yes and then No. The list therefore holds
    ''' "Y" at index 0 and "N" at index 1. Swapping the calls swaps those indexes.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control205(ByVal __ctrl As ListItemCollection)
        Dim yesItem As ListItem = __BuildControl__control206()
        __ctrl.Add(yesItem)
        Dim noItem As ListItem = __BuildControl__control207()
        __ctrl.Add(noItem)
    End Sub

    ''' <summary>
    ''' Builds the biopsy Yes/No radio list and stores it in rbtnlbiopsy. The theme's stylesheet
    ''' skin is applied before the ID and items are set. The items come from
    ''' __BuildControl__control205, so "No" starts selected. Horizontal repeat puts both options on
    ''' one row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrbtnlbiopsy() As RadioButtonList
        Dim ctrl As RadioButtonList = New RadioButtonList()
        rbtnlbiopsy = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "rbtnlbiopsy"
        ctrl.RepeatDirection = RepeatDirection.Horizontal
        __BuildControl__control205(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Follows the same pattern as txtPrevBiopsy: the field is assigned first, the area is full
    ''' width, and the 4000-character limit exists only as a browser-side attribute.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBiopsyDetails() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtBiopsyDetails = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtBiopsyDetails"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the haematology text area the same way, with a 4000-character maxlength attribute and
    ''' full width.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtHaematology() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtHaematology = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtHaematology"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "4000")
        Return ctrl
    End Function

    ''' <summary>
    ''' This area gets a 2000-character maxlength attribute, half that of the other text areas in
    ''' the panel. Changing the number only changes what the browser allows.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtothers() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txtothers = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtothers"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the date-time input. The readonly attribute stops the user from typing into it, so
    ''' its value has to come from script or server code. The datetimepick class is the handle a
    ''' script can select it by. The type attribute is set before the ID, which has no effect on the
    ''' output.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDatetime() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txtDatetime = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtDatetime"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "datetimepick")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("readonly", "")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a button of type "button", which does not submit the form on its own. Because
    ''' display:none keeps it out of view, it can only be clicked from script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnaddTemplate() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnaddTemplate = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnaddTemplate"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Apply button for the footer. Type "button" keeps it from submitting the form by
    ''' itself. It uses the NewButton class and a fixed 100px width, the same styling as Cancel.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSavePathRequest() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnSavePathRequest = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSavePathRequest"
        ctrl.Value = "Apply"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a hidden field with no initial value. Whatever script or server code puts here is
    ''' posted back with the form under the ID hidProcedureCode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidProcedureCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidProcedureCode = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidProcedureCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds a second hidden field for the footer. It posts under the ID hidSerailNo exactly as
    ''' spelled, so client code must use that spelling to reach it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidSerailNo() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hidSerailNo = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSerailNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the Cancel button, styled like Apply with NewButton and 100px width. It is also type
    ''' "button", so it never submits the form by itself.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnCloseRequest() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnCloseRequest = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnCloseRequest"
        ctrl.Value = "Cancel"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds another invisible, non-submitting button like btnaddTemplate, reachable only by a
    ''' scripted click.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnDSUser() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        btnDSUser = ctrl
        ctrl.TemplateControl = Me
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnDSUser"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the UpdatePanel4 content template, and the order of these calls is the order the
    ''' pieces render. Fixed markup slices are read from the page resource by offset and length and
    ''' placed between the input controls. The slices are contiguous: 14704+1296=16000 is where the
    ''' next one starts, and the last ends at 21484+410=21894, where the form's first slice begins.
    ''' Each builder call reassigns its page field to the control created here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control197(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' The third argument, True, declares that the slice holds only ASCII characters.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14704, 1296, True))
        Dim requestTypeList As RadioButtonList = __BuildControlrbtnlrequesttype()
        parser.AddParsedSubObject(requestTypeList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16000, 431, True))
        Dim specimenText As HtmlTextArea = __BuildControltxtSpecimen()
        parser.AddParsedSubObject(specimenText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16431, 430, True))
        Dim diagnosisText As HtmlTextArea = __BuildControltxtDiagnosis()
        parser.AddParsedSubObject(diagnosisText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16861, 428, True))
        Dim clinicalDetailText As HtmlTextArea = __BuildControltxtClinicaldetail()
        parser.AddParsedSubObject(clinicalDetailText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17289, 433, True))
        Dim radioFindingsText As HtmlTextArea = __BuildControltxtRadioFindings()
        parser.AddParsedSubObject(radioFindingsText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17722, 433, True))
        Dim preoperativeText As HtmlTextArea = __BuildControltxtPreoperative()
        parser.AddParsedSubObject(preoperativeText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18155, 444, True))
        ' The previous-biopsy radio list comes before its detail text area. The biopsy list
        ' further down follows the same list-then-details order.
        Dim prevBiopsyList As RadioButtonList = __BuildControlrbtnlPrevBiopsy()
        parser.AddParsedSubObject(prevBiopsyList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18599, 514, True))
        Dim prevBiopsyText As HtmlTextArea = __BuildControltxtPrevBiopsy()
        parser.AddParsedSubObject(prevBiopsyText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19113, 494, True))
        Dim biopsyList As RadioButtonList = __BuildControlrbtnlbiopsy()
        parser.AddParsedSubObject(biopsyList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19607, 512, True))
        Dim biopsyDetailsText As HtmlTextArea = __BuildControltxtBiopsyDetails()
        parser.AddParsedSubObject(biopsyDetailsText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20119, 522, True))
        Dim haematologyText As HtmlTextArea = __BuildControltxtHaematology()
        parser.AddParsedSubObject(haematologyText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20641, 418, True))
        Dim othersText As HtmlTextArea = __BuildControltxtothers()
        parser.AddParsedSubObject(othersText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21059, 425, True))
        Dim datetimeText As HtmlInputText = __BuildControltxtDatetime()
        parser.AddParsedSubObject(datetimeText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21484, 410, True))
        Dim addTemplateButton As HtmlInputButton = __BuildControlbtnaddTemplate()
        parser.AddParsedSubObject(addTemplateButton)
        ' Opens the footer div in literal markup. Apply, both hidden fields and Cancel sit inside
        ' it until the literal after Cancel closes it. Absolute positioning at bottom:1px pins the
        ' footer to the lower edge of its positioned ancestor.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""divFooter"" class=""LGBorder"" style=""background-color: #f1f1f1; padding: 13px; text-align: right; bottom: 1px; width: 100%; position: absolute;box-sizing: border-box;"">" & vbCrLf & "                        "))
        Dim savePathRequestButton As HtmlInputButton = __BuildControlbtnSavePathRequest()
        parser.AddParsedSubObject(savePathRequestButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim procedureCodeHidden As HtmlInputHidden = __BuildControlhidProcedureCode()
        parser.AddParsedSubObject(procedureCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim serialNoHidden As HtmlInputHidden = __BuildControlhidSerailNo()
        parser.AddParsedSubObject(serialNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim closeRequestButton As HtmlInputButton = __BuildControlbtnCloseRequest()
        parser.AddParsedSubObject(closeRequestButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        ' btnDSUser is added after the footer div closes, so it renders outside the footer.
        Dim dsUserButton As HtmlInputButton = __BuildControlbtnDSUser()
        parser.AddParsedSubObject(dsUserButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' Creates UpdatePanel4 and gives it a template that calls __BuildControl__control197. The
    ''' panel builds its content when it instantiates that template, not in this method.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel4() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        UpdatePanel4 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control197))
        ctrl.ID = "UpdatePanel4"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the template description input. The MaxLength property of 38 renders as a maxlength
    ''' attribute, so the browser caps typing there, and the Mandatory class marks it for styling or
    ''' script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxttemplateDesc() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txttemplateDesc = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txttemplateDesc"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;margin-top: 5px;")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        ctrl.MaxLength = 38
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the private-template checkbox. The label in the following literal uses
    ''' for="chkPrivateTemplate", which links to the box only while its rendered id equals its
    ''' server ID, as it does when no naming container wraps it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchkPrivateTemplate() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chkPrivateTemplate = ctrl
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkPrivateTemplate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the "Create master" div that holds the description input and the private checkbox.
    ''' Its inline display:none keeps it hidden until something changes that style, and z-index 101
    ''' controls its stacking when shown.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivAddTemplate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divAddTemplate = ctrl
        ctrl.ID = "divAddTemplate"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("title", "Create master")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%; text-align: left;" & vbCrLf & "            padding-top: 3%; padding-bottom: 2%; font-size: 12px; font-weight: bold; display: none;z-index: 101;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div>" & vbCrLf & "            Template Description<br />" & vbCrLf & "            "))
        Dim templateDescText As HtmlInputText = __BuildControltxttemplateDesc()
        parser.AddParsedSubObject(templateDescText)
        parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                <br /><br />" & vbCrLf & "                "))
        Dim privateTemplateCheck As HtmlInputCheckBox = __BuildControlchkPrivateTemplate()
        parser.AddParsedSubObject(privateTemplateCheck)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkPrivateTemplate"" style=""margin-left:4px;cursor:pointer;font-weight:normal;"">Private Template</label>             " & vbCrLf & "            </div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the form's children in render order. The ScriptManager is added first because
    ''' UpdatePanel and UpdateProgress controls need a ScriptManager placed before them in the
    ''' control tree. The resource slices continue the same contiguous run: 21894+5642=27536,
    ''' through to 28928+426=29354, where the render method's first slice starts.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlLaboratory() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Laboratory = ctrl
        ctrl.ID = "Laboratory"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim scriptManager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim progress As UpdateProgress = __BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21894, 5642, True))
        Dim titleLabel As HtmlGenericControl = __BuildControllblTitle()
        parser.AddParsedSubObject(titleLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(27536, 698, True))
        Dim actualRateHidden As HtmlInputHidden = __BuildControlhdnActualRate()
        parser.AddParsedSubObject(actualRateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim panel1 As UpdatePanel = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(panel1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "           " & vbCrLf & "            "))
        Dim prodescHidden As HtmlInputHidden = __BuildControlhidProdesc()
        parser.AddParsedSubObject(prodescHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim validationMessageHidden As HtmlInputHidden = __BuildControlhidValidationMessage()
        parser.AddParsedSubObject(validationMessageHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim slnoHidden As HtmlInputHidden = __BuildControlhidSlno()
        parser.AddParsedSubObject(slnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim decimalValHidden As HtmlInputHidden = __BuildControlhdnDecimalVal()
        parser.AddParsedSubObject(decimalValHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim extLabRequestHidden As HtmlInputHidden = __BuildControlhdnExtLabRequest()
        parser.AddParsedSubObject(extLabRequestHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim digitalPrintHidden As HtmlInputHidden = __BuildControlhdnDigitalPrint()
        parser.AddParsedSubObject(digitalPrintHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim draftHidden As HtmlInputHidden = __BuildControlhdnDraft()
        parser.AddParsedSubObject(draftHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim prevDraftHidden As HtmlInputHidden = __BuildControlhdnPrevDraft()
        parser.AddParsedSubObject(prevDraftHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim panel2 As UpdatePanel = __BuildControlUpdatePanel2()
        parser.AddParsedSubObject(panel2)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28234, 374, True))
        Dim maxCreditLimitCaption As HtmlGenericControl = __BuildControlcapMaxcreditLimit()
        parser.AddParsedSubObject(maxCreditLimitCaption)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim maxCreditLimitLabel As Label = __BuildControllblMaxCreditLimit()
        parser.AddParsedSubObject(maxCreditLimitLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28608, 320, True))
        Dim proCountLabel As Label = __BuildControllblProCount()
        parser.AddParsedSubObject(proCountLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim proCountHidden As HtmlInputHidden = __BuildControlhdnProCount()
        parser.AddParsedSubObject(proCountHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            "))
        Dim ceedButton As HtmlButton = __BuildControlbtnCeed()
        parser.AddParsedSubObject(ceedButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim emailReqButton As HtmlButton = __BuildControlbtnEmailReq()
        parser.AddParsedSubObject(emailReqButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
        Dim showPrintButton As HtmlButton = __BuildControlbtnShowPrint()
        parser.AddParsedSubObject(showPrintButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28928, 426, True))
        Dim saveButton As Button = __BuildControlbtSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim cancelAuthButton As Button = __BuildControlbtCanceleAuth()
        parser.AddParsedSubObject(cancelAuthButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""divconfirmation"" title=""Confirmation"" style=""width: 20%; text-align: left; padding-top: 0%; padding-bottom: 2%; font-size: 12px; font-weight: bold; margin-top: 0px; display: none;"">" & vbCrLf & "            </div>" & vbCrLf & "            "))
        Dim confirmValueHidden As HtmlInputHidden = __BuildControlconfirm_value()
        parser.AddParsedSubObject(confirmValueHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim procDateHidden As HtmlInputHidden = __BuildControlhdnprocdate()
        parser.AddParsedSubObject(procDateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "            "))
        Dim toothNoEntryHidden As HtmlInputHidden = __BuildControlhdnToothNoEntry()
        parser.AddParsedSubObject(toothNoEntryHidden)
        ' Btnedit is plain markup rather than a server control, so server code has no field or ID
        ' mapping for it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <input type=""button"" class=""editbtn NewButton"" style=""padding: 1px; display: none;""" & vbCrLf & "                id=""Btnedit"" />" & vbCrLf & "            "))
        Dim confirmInsFileDiv As HtmlGenericControl = __BuildControldivconfirmInsFile()
        parser.AddParsedSubObject(confirmInsFileDiv)
        ' The overlay div and divPathologyExam both start with display:none. UpdatePanel4 sits
        ' inside divPathologyExam, so the whole pathology request form is hidden when the page
        ' first renders.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div id=""divOverlayAdvice"" class=""ui-widget-overlay ui-front"" style=""display: none;"">" & vbCrLf & "        </div>" & vbCrLf & "        <div id=""divPathologyExam"" style=""display: none; z-index: 1000;"" class=""LGBorder "">" & vbCrLf & "            "))
        Dim panel4 As UpdatePanel = __BuildControlUpdatePanel4()
        parser.AddParsedSubObject(panel4)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        "))
        ' divAddTemplate is added after the pathology div closes, so it is a direct child of the
        ' form, not part of UpdatePanel4.
        Dim addTemplateDiv As HtmlGenericControl = __BuildControldivAddTemplate()
        parser.AddParsedSubObject(addTemplateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the page's control tree. Culture is initialized before any control is created, the
    ''' Laboratory form is added as the page's only parsed child, and the page's child rendering is
    ''' then handed to __Render__control1.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As emr_investigation_aspx)
        InitializeCulture()
        Dim form As HtmlForm = __BuildControlLaboratory()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(form)
        ' With a render delegate set, the page does not render its children itself; the delegate
        ' writes all output and decides where the form appears.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the page output: markup and script slices from the resource run back to back from
    ''' 29354 up to 89779+16907=106686. Request values are spliced between the slices inside
    ''' JavaScript string literals. The form comes last, followed by the closing body and html tags.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 29354, 2246, True)
        ' Each ScriptParam value lands inside a quoted script literal that the preceding write
        ' opens and the following write closes. For example, the text written after pt_No ends
        ' that literal with "';" and opens the VisitNo one.
        __w.Write(ScriptParam("Draft"))
        Me.WriteUTF8ResourceString(__w, 31600, 1341, True)
        __w.Write(ScriptParam("OrderFrom"))
        Me.WriteUTF8ResourceString(__w, 32941, 2081, True)
        __w.Write(ScriptParam("pt_No"))
        __w.Write("';" & vbCrLf & "                var VisitNo = '")
        __w.Write(ScriptParam("VisitNo"))
        __w.Write("';" & vbCrLf & "                var DoCode = '")
        __w.Write(ScriptParam("DoCode"))
        __w.Write("';" & vbCrLf & "                var VisitDate = '")
        __w.Write(ScriptParam("VisitDate"))
        __w.Write("';" & vbCrLf & "                var cvslno = '")
        __w.Write(ScriptParam("cvslno"))
        Me.WriteUTF8ResourceString(__w, 35022, 1557, True)
        __w.Write(ScriptParam("AutoSearch"))
        Me.WriteUTF8ResourceString(__w, 36579, 1305, True)
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 37884, 6672, True)
        ' The following writes close the IPNo literal and join a query-string piece in the
        ' browser, so the final URL is assembled client-side from these encoded values.
        __w.Write(ScriptParam("IPNo"))
        __w.Write("' + ""&PT_NO="" + '")
        __w.Write(ScriptParam("PT_NO"))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 44556, 366, True)
        __w.Write(ScriptParam("PT_NO"))
        ' OpnKey is taken from the hdnOpnKey element's value in the browser when the script runs,
        ' not from the request.
        __w.Write("' + '&OpnKey=' + $(""#hdnOpnKey"").val() + ""&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 44922, 1298, True)
        __w.Write(ScriptParam("OPIP"))
        ' A callfrom value of "IP" or "DS" selects the PrintPreview URL with Callfrom=IP, built
        ' from the encoded IPNo, PT_NO and DoCode values.
        __w.Write("';" & vbCrLf & "                    var url = """";" & vbCrLf & "                    if (callfrom == ""IP"" || callfrom == ""DS"") {" & vbCrLf & "                        url = ""../EMR/PrintPreview.aspx?Page=INVESTIGATIONDET&Callfrom=IP&IPNo="" + '")
        __w.Write(ScriptParam("IPNo"))
        __w.Write("' + ""&PT_NO="" + '")
        __w.Write(ScriptParam("PT_NO"))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 46220, 279, True)
        __w.Write(ScriptParam("PT_NO"))
        __w.Write("' + '&OpnKey=' + $(""#hdnOpnKey"").val() + ""&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 46499, 1704, True)
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 48203, 440, True)
        __w.Write(ScriptParam("DoCode"))
        ' One branch ends its URL with ShowAll=true. The other branch points RequestUrl at the
        ' AjaxRequest loader with ReqType=EMR-LoadInvgstTemplate and the DoCode value.
        __w.Write("' + ""&ShowAll=true"";" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR-LoadInvgstTemplate&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 48643, 273, True)
        __w.Write(ScriptParam("OPIP"))
        Me.WriteUTF8ResourceString(__w, 48916, 1175, True)
        __w.Write(ScriptParam("OPIP"))
        Me.WriteUTF8ResourceString(__w, 50091, 1926, True)
        __w.Write(ScriptParam("AutoSearch"))
        ' When the encoded AutoSearch value is exactly "Y", the script clicks btnSearch. Any other
        ' value, including a missing one, leaves the search for the user.
        __w.Write("' == ""Y"") {" & vbCrLf & "                    $('#btnSearch').click();" & vbCrLf & "                }" & vbCrLf & "            });" & vbCrLf & vbCrLf & "            $('body').on('click', '.DisSumTmp', '', function () {" & vbCrLf & "                var type1 = ""EMROTHERINVGST"";" & vbCrLf & "                var docode = '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 52017, 6049, True)
        ' Request collections compare keys without regard to case, so Pt_No, PT_NO and pt_No all
        ' read the same value. The same goes for visitno and VisitNo.
        __w.Write(ScriptParam("Pt_No"))
        __w.Write("' + ""&VisitNo="" + '")
        __w.Write(ScriptParam("VisitNo"))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(ScriptParam("DoCode"))
        Me.WriteUTF8ResourceString(__w, 58066, 19837, True)
        __w.Write(ScriptParam("Pt_No"))
        __w.Write("';" & vbCrLf & "                            paramData.docode = '")
        __w.Write(ScriptParam("DoCode"))
        __w.Write("';" & vbCrLf & "                            paramData.visitno = '")
        __w.Write(ScriptParam("visitno"))
        Me.WriteUTF8ResourceString(__w, 77903, 5831, True)
        __w.Write(ScriptParam("VisitDate"))
        Me.WriteUTF8ResourceString(__w, 83734, 6045, True)
        __w.Write(ScriptParam("Pt_No"))
        __w.Write("';" & vbCrLf & "            paramData.doCode = '")
        __w.Write(ScriptParam("DoCode"))
        __w.Write("';" & vbCrLf & "            paramData.visitNo = '")
        __w.Write(ScriptParam("VisitNo"))
        Me.WriteUTF8ResourceString(__w, 89779, 16907, True)
        ' Controls(0) is the Laboratory form, the only child added in __BuildControlTree. It
        ' renders after every script slice and just before the closing tags.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Reads the named value through HttpRequest's indexer, which searches the query string, form,
    ''' cookies and server variables in that order. The result is encoded for use inside a
    ''' JavaScript string: quotes, backslashes and control characters are escaped, so A'1 comes out
    ''' as A\'1 and cannot end the single-quoted literal it is written into. No surrounding quotes
    ''' are added, so callers write their own.
    ''' </summary>
    Private Function ScriptParam(ByVal name As String) As String
        Return HttpUtility.JavaScriptStringEncode(Request(name))
    End Function
End Class
End Namespace
