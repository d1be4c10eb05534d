' Builds the server-control tree for the page at ~/EMR/Investigation.aspx on top of the
' EMR_Investigation base class. Each build function creates one control, stores it in the matching
' page field, sets its ID and attributes, and returns it so it can be placed in the tree. The
' constructor does shared setup once per type, guarded by a shared flag, and then applies
' per-instance settings. A type filter radio list posts back into Loadtype, and hidden inputs
' carry values between browser and server. Inside the result row template, data-binding handlers
' read the Scheme, SchemeStatus and Template columns of each bound row to choose an icon, a
' tooltip and a hidden scheme value.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Partial Public Class emr_investigation_aspx
        Inherits Global.EMR_Investigation

        ''' <summary>
        ''' Shared by every instance of the page. The string resource and the dependency list are
        ''' loaded only while this is still False, so later requests reuse the values stored in the
        ''' shared fields.
        ''' </summary>
        Private Shared __initialized As Boolean

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The base constructor runs first, so the path and timeout set below are applied on
            ' top of whatever the base class initializes.
            MyBase.New()
            ' Relative URLs in this page, such as "../Img/...", resolve against this location.
            ' From ~/EMR/ they point into ~/Img/.
            Me.AppRelativeVirtualPath = "~/EMR/Investigation.aspx"
            If Not emr_investigation_aspx.__initialized Then
                ' The page's string resource is read once and kept in a shared field.
                ' CreateResourceBasedLiteralControl later copies slices of it into literal
                ' controls by offset and length.
                emr_investigation_aspx.__stringResource = Me.ReadStringResource()
                ' New String(1) {} makes a two-element array (indexes 0 and 1), one for the markup
                ' file and one for its code file.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/EMR/Investigation.aspx"
                dependencies(1) = "~/EMR/Investigation.aspx.vb"
                ' Registers the two files as dependencies of the compiled page, so a change to
                ' either one invalidates it.
                emr_investigation_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields are filled. A failure above leaves
                ' it False, and the next instance retries.
                emr_investigation_aspx.__initialized = True
            End If
            ' ScriptTimeout is in seconds, so this allows a request to run for about 347 days. It
            ' is set on every instance, not only on the first.
            Me.Server.ScriptTimeout = 30000000
            ' Mono reads the pages settings only when it compiles a page's markup itself.
            Me.EnableEventValidation = CType(Global.System.Web.Configuration.WebConfigurationManager.GetSection("system.web/pages"), Global.System.Web.Configuration.PagesSection).EnableEventValidation
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers by method name, such as
        ''' Page_Load. Only handlers attached explicitly, like the AddHandler calls in this class,
        ''' are connected.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As ScriptManager = New ScriptManager()
            ' The page field is assigned before any other setup, so code in the base class that
            ' uses ScriptManager1 sees this same instance.
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' This one literal is the whole progress template content: a "Working...Please
            ' Wait..." box shown while an asynchronous postback is in progress.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.updateProgress1 = ctrl
            ' CompiledTemplateBuilder wraps __BuildControl__control2, so the UpdateProgress can
            ' instantiate the template into its own container whenever it needs the content, not
            ' just once.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "updateProgress1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblTitle() As HtmlGenericControl
            ' Rendered as a <label> element whose only child is the "Investigations" text literal
            ' added below.
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            Me.lblTitle = ctrl
            ctrl.ID = "lblTitle"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Investigations" & vbCrLf & "                "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnActualRate() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnActualRate = ctrl
            ' The type attribute is written explicitly, so the element renders as <input
            ' type="hidden">, and its Value posts back with the form.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnActualRate"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            item.Value = "0"
            ' "All" (value "0") is the preselected choice until the user or server code changes
            ' it.
            item.Selected = True
            item.Text = "All"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            item.Value = "1"
            item.Text = "Laboratory"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            item.Value = "2"
            item.Text = "Radiology"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            ' The list order and the values differ here. Treatment sits at index 3 but carries
            ' value "4", and Investigative at index 4 carries "3". Template, at index 5, carries
            ' "7". SelectedIndex and SelectedValue are therefore not interchangeable.
            item.Value = "4"
            item.Text = "Treatment"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            item.Value = "3"
            item.Text = "Investigative"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As ListItem
            Dim item As ListItem = New ListItem()
            CType(item, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;display: inline-flex;")
            item.Value = "7"
            item.Text = "Template"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
            ' The order of the Add calls sets the left-to-right display order of the horizontal
            ' radio list and the index of each item.
            Dim itemAll As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(itemAll)
            Dim itemLaboratory As ListItem = Me.__BuildControl__control6()
            __ctrl.Add(itemLaboratory)
            Dim itemRadiology As ListItem = Me.__BuildControl__control7()
            __ctrl.Add(itemRadiology)
            Dim itemTreatment As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(itemTreatment)
            Dim itemInvestigative As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(itemInvestigative)
            Dim itemTemplate As ListItem = Me.__BuildControl__control10()
            __ctrl.Add(itemTemplate)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlrbtnlType() As RadioButtonList
            Dim ctrl As RadioButtonList = New RadioButtonList()
            Me.rbtnlType = ctrl
            ctrl.TemplateControl = Me
            ' The stylesheet skin is applied before the properties below are set, so the explicit
            ' ID, style, direction and postback settings override anything the skin sets.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rbtnlType"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "vertical-align: middle;")
            ctrl.RepeatDirection = RepeatDirection.Horizontal
            ' With AutoPostBack, changing the selection submits the form right away, and the
            ' server raises SelectedIndexChanged.
            ctrl.AutoPostBack = True
            Me.__BuildControl__control4(ctrl.Items)
            ' The handler is attached only after the items exist, and it runs on a postback that
            ' follows a selection change. Loadtype lives in the base class.
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.Loadtype
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlInvgstTemplate() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.InvgstTemplate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "InvgstTemplate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right; margin-left: 10px; margin-top: 1px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The literal becomes the inner content of the <button> element, so its leading line
            ' break and spaces render as whitespace before the caption.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                Investigation Template"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtSearch() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearch = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ' Setting Name as well as ID keeps the posted field name "txtSearch", which the server
            ' uses to read the typed text back into Value.
            ctrl.Name = "txtSearch"
            ' The placeholder and the title carry the same text, so the hint still shows as a
            ' tooltip once the user has typed something.
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "CPT code / Procedure Name / Alias Name / Investigation Templates ...")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "CPT code / Procedure Name / Alias Name / Investigation Templates ...")
            ctrl.ID = "txtSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As HtmlInputSubmit
            Dim ctrl As HtmlInputSubmit = New HtmlInputSubmit()
            Me.btnSearch = ctrl
            ctrl.TemplateControl = Me
            ' A submit input posts the whole form. The server sees which button caused the
            ' postback from its posted name/value pair.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            ctrl.ID = "btnSearch"
            ctrl.Value = "Search"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 0px;height: 20px; line-height: 1px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkDispAll() As CheckBox
            Dim ctrl As CheckBox = New CheckBox()
            Me.chkDispAll = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkDispAll"
            ' Ticking or clearing this box posts the page back immediately. Its Checked state is
            ' then available on the server.
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnclosedosage() As ImageButton
            Dim ctrl As ImageButton = New ImageButton()
            Me.btnclosedosage = ctrl
            ctrl.TemplateControl = Me
            ' As with the other skinned controls, the skin goes first so the image, tooltip and
            ' inline style set after it take precedence.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/whiteclose.png"
            ctrl.ID = "btnclosedosage"
            ctrl.ToolTip = "Close"
            ' The absolute position, with right: 1px, pins the close image to the right edge of
            ' the nearest positioned ancestor.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 2px; position: absolute; width: 19px; height: 20px; right: 1px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkShowAll() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkShowAll = ctrl
            ctrl.TemplateControl = Me
            ' This plain HTML checkbox has no AutoPostBack. Its state reaches the server only with
            ' the next postback caused by some other control.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkShowAll"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-bottom: 8px; margin-left: 65px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHdnInsSlNo() As HtmlInputHidden
            ' Like the other hidden inputs below, this one renders no visible UI. Whatever client
            ' script or server code writes into Value is posted back and restored on the next
            ' request.
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.HdnInsSlNo = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "HdnInsSlNo"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnChanged() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnChanged = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChanged"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnInSchemeCheck() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnInSchemeCheck = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnInSchemeCheck"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnICDProMapBool() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnICDProMapBool = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnICDProMapBool"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSetICDMapping() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnSetICDMapping = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSetICDMapping"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnShowDesc() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnShowDesc = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnShowDesc"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnRateHide() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnRateHide = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnRateHide"
            Return ctrl
        End Function

        ''' <summary>
        ''' hdnSelectedRow and hdnSelectedId are both posted with the form, so a selection made in
        ''' the browser can be read on the server after postback.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSelectedRow() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnSelectedRow = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelectedRow"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSelectedId() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnSelectedId = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelectedId"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlpICDMapAlertMessage() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("p")
            Me.pICDMapAlertMessage = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "pICDMapAlertMessage"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 12px;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' The paragraph starts with only whitespace as content. Any message text shown in it
            ' must be put there at run time.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnAddUnmappedICDProc() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnAddUnmappedICDProc = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnAddUnmappedICDProc"
            ' The button renders but stays hidden through display: none. It can still be clicked
            ' from client script because it is in the markup.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlpTemplateUnmappedICDProMsg() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("p")
            Me.pTemplateUnmappedICDProMsg = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "pTemplateUnmappedICDProMsg"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 12px;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            ' As with pICDMapAlertMessage, this paragraph begins empty apart from whitespace.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnAddTempMappedIcdPro() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnAddTempMappedIcdPro = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnAddTempMappedIcdPro"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkSchemeOnly() As CheckBox
            Dim ctrl As CheckBox = New CheckBox()
            Me.chkSchemeOnly = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkSchemeOnly"
            ctrl.AutoPostBack = True
            ' The checkbox is hidden, yet it keeps AutoPostBack. A change made to it through
            ' script still posts the page back.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
            ' These style helpers only assign CSS classes. The styling itself comes from the
            ' stylesheet classes TableHead, TableData, FS11 and pgr.
            __ctrl.CssClass = "TableHead"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "TableData FS11"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As PagerSettings)
            ' Places the grid's pager row below the data rows only.
            __ctrl.Position = PagerPosition.Bottom
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Adds a literal built from the shared string resource: 818 characters starting at
            ' offset 0. The True argument marks the slice as ASCII-only. This works only once the
            ' constructor has loaded the resource.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 818, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As DataBoundLiteralControl
            ' Three static strings and two data-bound strings render interleaved as static0,
            ' bound0, static1, bound1, static2. That produces an <img> tag with a bound src and a
            ' bound title.
            Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                                        <img src='")
            ctrl.SetStaticString(1, "'" & vbCrLf & "                                                            title=""")
            ctrl.SetStaticString(2, """" & vbCrLf & "                                                            style=""float: left;"" />                                                        " & vbCrLf & "                                                        ")
            ' The DataBinding handler fills the two bound slots each time the containing row is
            ' data-bound.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control19
            Return ctrl
        End Function

        Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' BindingContainer is the template row, and its DataItem is the record currently being
            ' bound. The cast assumes the container implements IDataItemContainer.
            Dim Container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            ' Chooses the icon in priority order. Scheme "I" with SchemeStatus "Y" gives Umbrella,
            ' Scheme "Y" with SchemeStatus "Y" gives Scheme, Template "Y" gives Template, and
            ' anything else gives NoImage16. For example, Scheme "Y", SchemeStatus "N" and
            ' Template "Y" fall to Template.png. IIf and And evaluate every operand, so all three
            ' columns are read for each row whichever branch wins.
            target.SetDataBoundString(0, System.Convert.ToString(IIf(Container.DataItem("Scheme") = "I" And Container.DataItem("SchemeStatus") = "Y", "../Img/Umbrella.png", IIf(Container.DataItem("Scheme") = "Y" And Container.DataItem("SchemeStatus") = "Y", "../Img/Scheme.png", IIf(Container.DataItem("Template") = "Y", "../Img/Template.png", "../Img/NoImage16.png"))), CultureInfo.CurrentCulture))
            ' The tooltip's second test ignores SchemeStatus. Scheme "Y" with SchemeStatus "N"
            ' still gets "Under Scheme" while its icon falls through to the next rule. Scheme "I"
            ' with SchemeStatus "N" gets an empty title.
            target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("Scheme") = "I" And Container.DataItem("SchemeStatus") = "Y", "Under Insurance", IIf(Container.DataItem("Scheme") = "Y", "Under Scheme", "")), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "txtScheme"
            ' The hidden field's Value is filled when the row is data-bound, so it is emitted with
            ' the row's markup and posted back with the form.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return ctrl
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            ' An active scheme passes the raw Scheme value through, and every other status
            ' collapses to "N". For example, Scheme "I" with SchemeStatus "Y" gives "I", while the
            ' same row with SchemeStatus "N" gives "N".
            target.Value = System.Convert.ToString(IIf(Container.DataItem("SchemeStatus") = "Y", Container.DataItem("Scheme"), "N"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' Sits alongside txtScheme in each row. Its value is filled by
            ' __DataBinding__control21 when the row binds.
            ctrl.ID = "hidSchemeStatus"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control21
            Return ctrl
        End Function

    End Class

End Namespace
