Option Explicit On


Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    '''<summary>
    '''__DataBind__control117 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBind__control117(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        ' Runs when a DataBoundLiteralControl raises its DataBinding event. The sender must be
        ' that literal, or the cast throws InvalidCastException.
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)

        Dim Container As Global.System.Web.UI.IDataItemContainer
        ' The literal's BindingContainer must implement IDataItemContainer, as a data-bound row
        ' does. If it is Nothing, CType returns Nothing and the next line throws
        ' NullReferenceException.
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' DataItemIndex is zero-based, so adding 1 gives a one-based serial number: the first
        ' bound item shows "1" and the tenth shows "10". The number fills bound slot 0 of the
        ' literal, formatted with the current culture.
        target.SetDataBoundString(0, Global.System.Convert.ToString((Container.DataItemIndex + 1), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control116 builds the control __control116.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control116() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        
        Dim __parser As Global.System.Web.UI.IParserAccessor
        
        ' An HtmlGenericControl with tag "label" renders as a plain HTML label element carrying
        ' exactly the attributes set here. It is not a server Label, so it has no Text property
        ' and gets its content only from the child added below.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")

        ' TemplateControl is pointed at this page, so path resolution done by the control goes
        ' through the page's template.
        __ctrl.TemplateControl = Me

        ' The same ID is produced for every row that instantiates the template, so code that looks
        ' it up by ID with FindControl depends on this exact string.
        __ctrl.ID = "lblSerial"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding-left: 4px;")
        
        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl
        ' The child literal is filled by __DataBind__control117 at bind time. It is the label's
        ' only content, so the label shows just the row number.
        __ctrl1 = Me.__BuildControl__control117()

        __parser = __ctrl

        ' AddParsedSubObject appends the literal as a child of the label, so it renders inside the
        ' label element.
        __parser.AddParsedSubObject(__ctrl1)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control115 builds the control __control115.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control115(ByVal __ctrl As Global.System.Web.UI.Control)
        ' This is the item-template build method. For each row that instantiates the template,
        ' ASP.NET calls it with the container control. Children are appended through
        ' IParserAccessor in call order, and that order is also their render order.
        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        ' The whitespace literals only reproduce the markup's indentation. The cell renders as
        ' whitespace, then the serial label, then trailing whitespace.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl1 = Me.__BuildControl__control116()

        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    " & ControlChars.NewLine & "                                                "))
    End Sub

    '''<summary>
    '''__BuildControl__control114 builds the control __control114.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control114() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField

        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        ' The builder wraps __BuildControl__control115 as the column's item template. Nothing is
        ' passed for the value-extraction method, so this template only builds and one-way binds
        ' its controls.
        Dim __converted__ctrl As New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control115), Nothing)
        __ctrl.ItemTemplate = __converted__ctrl

        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        ' This column shows the serial number under header "Sl#". Its cells take 3 percent of the
        ' table width, and the header text is left-aligned.
        __ctrl.HeaderText = "Sl#"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(3, Global.System.Web.UI.WebControls.UnitType.Percentage)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control121 builds the control __control121.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control121() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl

        ' A literal made with 2 static strings and 1 bound slot renders as static 0, bound 0,
        ' static 1. Here that is whitespace, the description text, then whitespace.
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, ControlChars.NewLine & "                                                        ")
        __ctrl.SetStaticString(1, ControlChars.NewLine & "                                                    ")
        ' The text can only be filled when the row's data item exists, so it is set in the
        ' DataBinding handler rather than at build time.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control121

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBind__control121 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBind__control121(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)

        Dim Container As Global.System.Web.UI.IDataItemContainer
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' DataItem is typed Object, so the ("Description") indexer is resolved at run time. The
        ' item must expose a default indexer taking a column name, such as a DataRowView. A DBNull
        ' value becomes an empty string through Convert.ToString.
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.DataItem("Description"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control120 builds the control __control120.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control120() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        ' The description text is wrapped in a div so its width and overflow can be controlled
        ' independently of the cell.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        __ctrl.TemplateControl = Me

        ' The div clips long text with an ellipsis at 90 percent of the cell width. It floats
        ' left, so the group icon built after it can sit on the same line.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-overflow: ellipsis; overflow: hidden; float: left;width:90%;")

        ' divItem is one of several controls whose IDs repeat per row. Lookups by ID must be done
        ' within the row.
        __ctrl.ID = "divItem"

        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl1 = Me.__BuildControl__control121()

        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(__ctrl1)

        ' This second handler is on the div itself, separate from the inner literal's handler.
        ' Both read Description from the same data item, so the tooltip and the visible text come
        ' from one value.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control120

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control120 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control120(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlGenericControl)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The title attribute gives the full description as a browser tooltip. This matters
        ' because the overflow style above may cut the visible text short.
        CType(target_, Global.System.Web.UI.IAttributeAccessor).SetAttribute("title", Global.System.Convert.ToString(Container_.DataItem("Description"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control122 builds the control __control122.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control122() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl

        ' With 4 static strings and 3 bound slots, rendering interleaves static 0, bound 0, static
        ' 1, bound 1, static 2, bound 2, static 3. The result is one img tag whose src,
        ' data-pdcode and style values are the three bound slots.
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(4, 3)

        __ctrl.TemplateControl = Me

        ' Each static string closes the quote the bound value sits in and opens the next one.
        ' Editing one fragment without its neighbour produces a malformed tag.
        __ctrl.SetStaticString(0, ControlChars.NewLine & "                                                    <img class=""StatusItem"" src='")
        __ctrl.SetStaticString(1, "' data-pdcode='")
        __ctrl.SetStaticString(2, "'" & ControlChars.CrLf & "                                                             style='")
        __ctrl.SetStaticString(3, "' />" & ControlChars.NewLine & "                                                    ")
        ' All three attribute values depend on the row's data item, so they are computed in
        ' __DataBind__control122 during row binding.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control122

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBind__control122 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBind__control122(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)

        Dim Container As Global.System.Web.UI.IDataItemContainer
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' Example: testGroup "Y" gives src "../Img/group.png", and any other value gives
        ' "../Img/NoImage16.png". IIf evaluates both branches before choosing, which has no effect
        ' here because both are string constants. The comparison with "Y" is late-bound against
        ' the item value.
        target.SetDataBoundString(0, Global.System.Convert.ToString(IIf(Container.DataItem("testGroup") = "Y", "../Img/group.png", "../Img/NoImage16.png"), Global.System.Globalization.CultureInfo.CurrentCulture))
        ' The row's PdCode is exposed on the icon element as a data-pdcode attribute, in bound
        ' slot 1.
        target.SetDataBoundString(1, Global.System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture))
        ' The same testGroup test chooses the style. "Y" floats the icon left with a 4px margin,
        ' next to the description div. Any other value gives "display:none;", so the placeholder
        ' image is still rendered but not shown.
        target.SetDataBoundString(2, Global.System.Convert.ToString(IIf(Container.DataItem("testGroup") = "Y", "vertical-align: middle;margin-left: 4px;float:left;", "display:none;"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control123 builds the control __control123.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control123() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' The hidden input carries PdCode as a form field, so its value is posted back with the
        ' form. The data attribute on the icon is not posted.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()

        __ctrl.TemplateControl = Me

        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' The ID txtPdCode repeats in each row. The row acts as the scope for looking it up.
        __ctrl.ID = "txtPdCode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control123

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control123 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control123(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The value is set only when the row is bound. On a postback without rebinding, the value
        ' the control reports comes from the posted form.
        target_.Value = Global.System.Convert.ToString(Container_.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control119 builds the control __control119.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control119(ByVal __ctrl As Global.System.Web.UI.Control)
        ' The Description cell receives, in order: the clipped text div, the icon markup and the
        ' hidden PdCode input. The div comes before the icon, so the two floated elements appear
        ' left to right in that order.
        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl1 = Me.__BuildControl__control120()

        __parser.AddParsedSubObject(__ctrl1)
        
        Dim __ctrl2 As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl2 = Me.__BuildControl__control122()

        __parser.AddParsedSubObject(__ctrl2)
        
        Dim __ctrl3 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl3 = Me.__BuildControl__control123()

        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                "))
    End Sub

    '''<summary>
    '''__BuildControl__control118 builds the control __control118.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control118() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField

        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        ' The Description column's item template is built by __BuildControl__control119, with no
        ' value-extraction method.
        Dim __converted__ctrl As New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control119), Nothing)
        __ctrl.ItemTemplate = __converted__ctrl

        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Description"
        ' The Description column takes 30 percent of the table width, with a left-aligned header.
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(30, Global.System.Web.UI.WebControls.UnitType.Percentage)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control124 builds the control __control124.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control124() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField

        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        ' This bound field reads the Description column directly. Visible is set to False below,
        ' so no cells are rendered for this column.
        __ctrl.DataField = "Description"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Description"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(50, Global.System.Web.UI.WebControls.UnitType.Percentage)
        ' Hidden data-control fields are not rendered, so none of their cell content reaches the
        ' browser.
        __ctrl.Visible = False

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control127 builds the control __control127.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control127() As Global.System.Web.UI.WebControls.Label
        Dim __ctrl As Global.System.Web.UI.WebControls.Label

        __ctrl = New Global.System.Web.UI.WebControls.Label()

        __ctrl.TemplateControl = Me

        ' ApplyStyleSheetSkin applies the page's stylesheet-theme skin first. Properties assigned
        ' after it, here and in markup, take precedence over the skin's values.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblCPT"
        ' The label's Text is not known at build time. It is assigned from the CPT column in
        ' __DataBinding__control127.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control127

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control127 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control127(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.WebControls.Label
        target_ = CType(sender, Global.System.Web.UI.WebControls.Label)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The CPT value is converted with the current culture. A DBNull value shows as an empty
        ' label.
        target_.Text = Global.System.Convert.ToString(Container_.DataItem("CPT"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control128 builds the control __control128.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control128() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()

        __ctrl.TemplateControl = Me

        ' hidCPT holds the same CPT value in a hidden form field, so the browser posts it back.
        ' The label's rendered text is not posted.
        __ctrl.ID = "hidCPT"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control128

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control128 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control128(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' Because the label and the hidden input are bound from the same CPT column, the visible
        ' code and the posted code start out identical for each row.
        target_.Value = Global.System.Convert.ToString(Container_.DataItem("CPT"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control126 builds the control __control126.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control126(ByVal __ctrl As Global.System.Web.UI.Control)
        ' The CPT cell renders the visible label, whitespace, then the hidden input, each
        ' separated by indentation literals.
        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl1 As Global.System.Web.UI.WebControls.Label
        __ctrl1 = Me.__BuildControl__control127()

        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = Me.__BuildControl__control128()

        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                "))
    End Sub

    '''<summary>
    '''__BuildControl__control125 builds the control __control125.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control125() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField

        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        Dim __converted__ctrl As New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control126), Nothing)
        __ctrl.ItemTemplate = __converted__ctrl

        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        ' The CPT Code column is 10 percent wide with a left-aligned header.
        __ctrl.HeaderText = "CPT Code"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(10, Global.System.Web.UI.WebControls.UnitType.Percentage)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control129 builds the control __control129.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control129() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField

        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        ' This bound field reads OutletCode, and like the hidden Description field it is not
        ' rendered because Visible is False.
        __ctrl.DataField = "OutletCode"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Outlet"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(13, Global.System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.Visible = False

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control132 builds the control __control132.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control132() As Global.System.Web.UI.WebControls.Button
        Dim __ctrl As Global.System.Web.UI.WebControls.Button

        __ctrl = New Global.System.Web.UI.WebControls.Button()

        __ctrl.TemplateControl = Me

        __ctrl.ApplyStyleSheetSkin(Me)
        ' The inline style hides the button, but it is still rendered into the page as a postback
        ' control.
        __ctrl.ID = "btnhidQtyChange"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")
        ' A Button inside a data-bound row bubbles its Command event up to the containing data
        ' control with CommandName "QtyChange". Handlers that branch on this string must match it
        ' exactly.
        __ctrl.CommandName = "QtyChange"

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control133 builds the control __control133.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control133() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()

        __ctrl.TemplateControl = Me

        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' The class txtRateEdit is shared with the rate text box, so any style or script that
        ' selects this class acts on both the quantity and rate inputs.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "txtRateEdit")

        __ctrl.ID = "txtQty"
        ' MaxLength 2 caps the browser input at two characters; for example, the largest all-digit
        ' entry is 99.
        __ctrl.MaxLength = 2
        ' Turning autocomplete off stops the browser from suggesting earlier entries for a field
        ' that repeats on every row.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:30px; text-align: center")
        ' The keypress attribute returns the result of numOnly. In the browser, a false return
        ' cancels that keystroke.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control133

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control133 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control133(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlInputText
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' Qty fills the box at bind time. A DBNull quantity leaves it empty.
        target_.Value = Global.System.Convert.ToString(Container_.DataItem("Qty"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control131 builds the control __control131.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control131(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        ' The Qty cell renders the hidden QtyChange button before the quantity box. Both live in
        ' the same row container, so the button's command reaches the data control together with
        ' that row.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl1 As Global.System.Web.UI.WebControls.Button
        __ctrl1 = Me.__BuildControl__control132()

        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl2 = Me.__BuildControl__control133()

        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                "))
    End Sub

    '''<summary>
    '''__BuildControl__control130 builds the control __control130.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control130() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField

        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        ' The Qty column's item template comes from __BuildControl__control131.
        Dim __converted__ctrl As New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control131), Nothing)
        __ctrl.ItemTemplate = __converted__ctrl

        __ctrl.HeaderText = "Qty"
        ' Unlike the percentage widths of the other columns, Qty is fixed at 30 pixels, and its
        ' header is centered.
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(30, Global.System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Center

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control136 builds the control __control136.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control136() As Global.System.Web.UI.WebControls.Button
        Dim __ctrl As Global.System.Web.UI.WebControls.Button

        __ctrl = New Global.System.Web.UI.WebControls.Button()

        __ctrl.TemplateControl = Me

        __ctrl.ApplyStyleSheetSkin(Me)
        ' Unlike btnhidQtyChange, this button sets no CommandName, so its bubbled Command event
        ' carries an empty command name.
        __ctrl.ID = "btnhidToothChange"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "display: none;")

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control137 builds the control __control137.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control137() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()

        __ctrl.TemplateControl = Me

        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' The class txtRateEditTooth differs from the quantity box's class, so rules written for
        ' txtRateEdit do not reach this input.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "txtRateEditTooth")

        __ctrl.ID = "txtTooth"
        ' The tooth box allows up to 100 characters, compared with 2 for quantity, inside the same
        ' 30px width. Longer entries scroll within the box.
        __ctrl.MaxLength = 100
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 30px; text-align: center")
        ' The keypress filter here is numCommaOnly rather than numOnly. As with quantity, a false
        ' return cancels the key.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numCommaOnly(event);")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control137

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control137 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control137(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlInputText
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The Tooth value is bound like Qty. A DBNull value leaves the box empty.
        target_.Value = Global.System.Convert.ToString(Container_.DataItem("Tooth"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control135 builds the control __control135.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control135(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        ' The Tooth cell mirrors the Qty cell: the hidden button comes first, then the text input,
        ' each separated by whitespace literals.
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl1 As Global.System.Web.UI.WebControls.Button
        __ctrl1 = Me.__BuildControl__control136()

        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                    "))
        
        Dim __ctrl2 As Global.System.Web.UI.HtmlControls.HtmlInputText
        __ctrl2 = Me.__BuildControl__control137()

        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(ControlChars.NewLine & "                                                "))
    End Sub

    '''<summary>
    '''__BuildControl__control134 builds the control __control134.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control134() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField

        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        ' The Tooth column's item template comes from __BuildControl__control135.
        Dim __converted__ctrl As New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control135), Nothing)
        __ctrl.ItemTemplate = __converted__ctrl

        __ctrl.HeaderText = "Tooth #"
        ' Tooth uses the same fixed 30 pixel width and centered header as Qty.
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(30, Global.System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Center

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control141 builds the control __control141.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control141() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl

        ' The rate literal uses the same pattern of 2 static strings and 1 bound slot: whitespace,
        ' the formatted rate, whitespace.
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, ControlChars.NewLine & "                                                             ")
        __ctrl.SetStaticString(1, ControlChars.NewLine & "                                                                                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control141

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBind__control141 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBind__control141(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target As Global.System.Web.UI.DataBoundLiteralControl
        target = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)

        Dim Container As Global.System.Web.UI.IDataItemContainer
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The number of decimals comes from CInt(hdnDecimalVal.Value), read at bind time, so that
        ' field must already hold a numeric string. A non-numeric string makes CInt throw
        ' InvalidCastException. Grouping is off. Example: Rate 1234.5 with "2" gives "1234.50" in
        ' a culture whose decimal separator is a period, with no thousands separator.
        target.SetDataBoundString(0, Global.System.Convert.ToString(FormatNumber(Container.DataItem("Rate"), CInt(hdnDecimalVal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control140 builds the control __control140.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control140() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        ' lblRate displays the rate read-only. The class lblRateView distinguishes it from the
        ' editable txtRate built next.
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")

        __ctrl.TemplateControl = Me

        __ctrl.ID = "lblRate"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "lblRateView")
        ' Right alignment keeps the digits of formatted rates lined up in the column.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right;")

        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl1 = Me.__BuildControl__control141()

        Dim __parser As Global.System.Web.UI.IParserAccessor
        __parser = __ctrl
        ' The rate literal is the label's only child, so the label's content is exactly the
        ' formatted rate.
        __parser.AddParsedSubObject(__ctrl1)

        Return __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control142 builds the control __control142.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control142() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText()

        __ctrl.TemplateControl = Me

        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' txtRate carries two classes: txtRateEdit, shared with the quantity box, and
        ' txtShowHideRate. Selectors using either class match it.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "txtRateEdit txtShowHideRate")

        __ctrl.ID = "txtRate"
        ' MaxLength 14 bounds the length of the rate text, including decimals and the decimal
        ' separator.
        __ctrl.MaxLength = 14
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 70px; text-align: right")
        ' The same numOnly keypress filter as quantity applies to the rate box.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control142

        Return __ctrl
    End Function

    '''<summary>
    '''__DataBinding__control142 method.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control142(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim target_ As Global.System.Web.UI.HtmlControls.HtmlInputText
        target_ = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputText)

        Dim Container_ As Global.System.Web.UI.IDataItemContainer
        Container_ = CType(target_.BindingContainer, Global.System.Web.UI.IDataItemContainer)

        ' The box is filled with the same FormatNumber call as the label, so both show the same
        ' text. For example, Rate 1234.5 with two decimals starts as "1234.50", with no grouping
        ' separators.
        target_.Value = Global.System.Convert.ToString(FormatNumber(Container_.DataItem("Rate"), CInt(hdnDecimalVal.Value), TriState.UseDefault, TriState.UseDefault, TriState.False), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub


End Class
End Namespace
