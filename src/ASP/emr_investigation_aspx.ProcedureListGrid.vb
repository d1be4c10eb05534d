Option Explicit On

Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' Builds the add button that goes in each row of the Description column. The button is created
    ''' once per row when that row's template is instantiated. It gets its row-specific values
    ''' later, in __DataBinding__control39. A click posts back and bubbles a command named AddItem
    ''' up to the grid. No click handler is attached here, so the item is added wherever the grid's
    ''' row commands are handled.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control39() As Global.System.Web.UI.WebControls.ImageButton
        Dim __ctrl As Global.System.Web.UI.WebControls.ImageButton
        __ctrl = New Global.System.Web.UI.WebControls.ImageButton()
        ' Ties the button to this page, so a relative path like ../Img/AddToList.png resolves
        ' against the page's own folder.
        __ctrl.TemplateControl = Me
        ' The skin from the page's style sheet theme is applied before the properties below. ID,
        ' CssClass, style and image set afterwards therefore override any skin values for the same
        ' properties.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnAdd"
        __ctrl.CssClass = "NewButton"
        ' IAttributeAccessor writes this inline style into the rendered tag next to the class
        ' NewButton. Float right with a 25px right margin pins the button near the cell's right
        ' edge.
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("Style", "float: right; cursor: pointer; border: 0px; padding: 0px; margin-right: 25px")
        __ctrl.ToolTip = "Add Item to List"
        ' Server code tells this button apart from other command sources in the grid by this name
        ' plus CommandArgument. Renaming it means changing every place that checks for AddItem.
        __ctrl.CommandName = "AddItem"
        __ctrl.ImageUrl = "../Img/AddToList.png"
        ' This handler runs only when the grid or a parent calls DataBind. On a postback without
        ' rebinding, the row rebuilt from view state keeps the values stored on the earlier bind.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control39
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies the row's PdCode into two places: a data-pdcode attribute that client script can
    ''' read, and the CommandArgument returned on postback. Example: a data item with PdCode 1042
    ''' renders data-pdcode="1042", and clicking it raises AddItem with argument "1042".
    ''' </summary>
    Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.WebControls.ImageButton = CType(sender, Global.System.Web.UI.WebControls.ImageButton)
        ' BindingContainer is the GridViewRow that owns this template instance. Casting it to
        ' IDataItemContainer exposes that row's data item, which is set only while the grid is
        ' binding.
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        ' Convert.ToString turns the column value into text. A database null becomes an empty
        ' string, so an item without a code renders an empty attribute and argument instead of
        ' failing here.
        CType(target, Global.System.Web.UI.IAttributeAccessor).SetAttribute("data-pdcode", Global.System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture))
        ' CommandArgument is kept in view state, so the code is still there when the click is
        ' processed on a postback that does not rebind the grid.
        target.CommandArgument = Global.System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds a literal that outputs static text, one bound string, then static text again. The
    ''' arguments (2, 1) reserve two static slots and one bound slot. Rendering interleaves them as
    ''' static 0, bound 0, static 1.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control40() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' Both static strings hold only line breaks and indentation, so they change the HTML
        ' source but not the visible layout.
        __ctrl.SetStaticString(0, vbCrLf & "                                                        " & vbCrLf & "                                                        ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                        " & vbCrLf & "                                                    ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control40
        Return __ctrl
    End Function

    ''' <summary>
    ''' Chooses this row's bound string. When ICDSuggsn equals "Y", the literal emits a bulb image
    ''' titled "Investigations mapped with ICD"; otherwise it emits an empty string. For example,
    ''' "Y" places the image between the two whitespace strings, while "N" leaves only the
    ''' whitespace.
    ''' </summary>
    Public Sub __DataBind__control40(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        ' The image text is inserted as raw HTML, so it renders as an element rather than visible
        ' text. IIf evaluates both branches before choosing, which is harmless here because both
        ' are constants. The comparison with "Y" is late-bound because DataItem returns Object.
        target.SetDataBoundString(0, Global.System.Convert.ToString(IIf(Container.DataItem("ICDSuggsn") = "Y", "<img src='../img/Suggestion_Bulb.png' style='float:right;margin-right: 10px;' title='Investigations mapped with ICD'>", ""), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Fills the Description cell of one row. The order is a whitespace literal, the results of
    ''' __BuildControl__control36 and __BuildControl__control38, the add button, then the ICD bulb
    ''' literal. AddParsedSubObject appends each child, so this order is also the render order. Both
    ''' the button and the bulb float right, so the earlier-floated button sits at the far right and
    ''' the bulb lands just to its left.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control35(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl2 As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl3 As Global.System.Web.UI.WebControls.ImageButton
        Dim __ctrl4 As Global.System.Web.UI.DataBoundLiteralControl
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __ctrl1 = Me.__BuildControl__control36()
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl2 = Me.__BuildControl__control38()
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl3 = Me.__BuildControl__control39()
        __parser.AddParsedSubObject(__ctrl3)
        __ctrl4 = Me.__BuildControl__control40()
        __parser.AddParsedSubObject(__ctrl4)
    End Sub

    ''' <summary>
    ''' Defines the Description column. Its ItemTemplate calls __BuildControl__control35 once per
    ''' data row, passing the row's cell as the container to fill. Passing Nothing as the second
    ''' argument means the template has no extract method, so no values are read back out of it for
    ''' two-way binding.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control34() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField
        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        __ctrl.ItemTemplate = New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control35), Nothing)
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Description"
        ' 57 percent is this column's share of the grid width. With CPT (16), Duration (10) and
        ' Rate (10), the visible columns sized in this code add up to 93 percent.
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(57.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        Return __ctrl
    End Function

    ''' <summary>
    ''' A plain Description column bound straight to the Description field. Visible False keeps it
    ''' out of the rendered table, so its 75 percent width has no effect while it stays hidden.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control41() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField
        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        __ctrl.DataField = "Description"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Description"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(75.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the per-row selection checkbox. The ID chkSelect repeats in every row, which works
    ''' because each GridViewRow is a naming container and gives every copy a distinct client name.
    ''' Its column is hidden by __BuildControl__control42, so the checkbox is not rendered while
    ''' that column stays invisible.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control44() As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkSelect"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the hidden selection cell with whitespace, the checkbox, then whitespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control43(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __ctrl1 = Me.__BuildControl__control44()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' Template column for the selection checkbox. It has no header text and is hidden.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control42() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField
        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        __ctrl.ItemTemplate = New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control43), Nothing)
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' CPT Code column, bound to the CPT field and left-aligned. BoundField HTML-encodes the value
    ''' by default.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control45() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField
        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        __ctrl.DataField = "CPT"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "CPT Code"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(16.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Outlet column, bound to Outlet. Like the plain Description column it is hidden and takes no
    ''' width.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control46() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField
        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        __ctrl.DataField = "Outlet"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Left
        __ctrl.HeaderText = "Outlet"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(13.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        __ctrl.Visible = False
        Return __ctrl
    End Function

    ''' <summary>
    ''' Duration text for the lblduration div. It uses the same two-static, one-bound layout as
    ''' __BuildControl__control40.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control50() As Global.System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As Global.System.Web.UI.DataBoundLiteralControl
        __ctrl = New Global.System.Web.UI.DataBoundLiteralControl(2, 1)
        __ctrl.SetStaticString(0, vbCrLf & "                                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                        ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control50
        Return __ctrl
    End Function

    ''' <summary>
    ''' Writes the row's Duration as text into the single bound slot. For example, a Duration of 7
    ''' renders "7", and a null renders nothing between the whitespace.
    ''' </summary>
    Public Sub __DataBind__control50(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.DataBoundLiteralControl = CType(sender, Global.System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        target.SetDataBoundString(0, Global.System.Convert.ToString(Container.DataItem("Duration"), Global.System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds a server-side div that right-aligns the duration text across 98 percent of the cell.
    ''' Its only child is the literal from __BuildControl__control50, so the div's content is
    ''' exactly the bound duration plus whitespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control49() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "lblduration"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 98%; text-align: right;")
        Dim __ctrl1 As Global.System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control50()
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input carrying the row's Duration, so the value travels with the form while the div
    ''' shows the same number as text.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control51() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnDuration"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control51
        Return __ctrl
    End Function

    ''' <summary>
    ''' HtmlInputHidden posts its value back. On postback, the submitted value replaces this bound
    ''' one, including any change made by client script.
    ''' </summary>
    Public Sub __DataBinding__control51(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        target.Value = Global.System.Convert.ToString(Container.DataItem("Duration"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Hidden input hdnTaxAmount. Its value is derived from two columns rather than copied from
    ''' one.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control52() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnTaxAmount"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control52
        Return __ctrl
    End Function

    ''' <summary>
    ''' Adds taxAmount and CessAmount with late binding, because both come back as Object. When both
    ''' hold numbers the input gets their sum; for example, 18 and 2 give 20. CurrentCulture sets
    ''' the decimal separator used in the text when the sum has a fractional part.
    ''' </summary>
    Public Sub __DataBinding__control52(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        target.Value = Global.System.Convert.ToString(Container.DataItem("taxAmount") + Container.DataItem("CessAmount"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control53() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnTaxPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control53
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies TaxPer as text. A null percentage leaves the input empty.
    ''' </summary>
    Public Sub __DataBinding__control53(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        target.Value = Global.System.Convert.ToString(Container.DataItem("TaxPer"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control54() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnCessPer"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control54
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies CessPer. Together with hdnTaxPer and hdnTaxAmount, each row carries both rates and
    ''' their combined amount.
    ''' </summary>
    Public Sub __DataBinding__control54(ByVal sender As Object, ByVal e As Global.System.EventArgs)
        Dim Container As Global.System.Web.UI.IDataItemContainer
        Dim target As Global.System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, Global.System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, Global.System.Web.UI.IDataItemContainer)
        target.Value = Global.System.Convert.ToString(Container.DataItem("CessPer"), Global.System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Fills the Duration cell. It holds the visible duration div, then four hidden inputs for
    ''' duration, combined tax, tax percent and cess percent, separated by whitespace literals. All
    ''' five IDs repeat per row, so FindControl on a GridViewRow returns that row's own copy.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control48(ByVal __ctrl As Global.System.Web.UI.Control)
        Dim __ctrl1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        ' In VB, a Dim with several names and one As clause gives every name that type, so all
        ' four are HtmlInputHidden.
        Dim __ctrl2, __ctrl3, __ctrl4, __ctrl5 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl, Global.System.Web.UI.IParserAccessor)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __ctrl1 = Me.__BuildControl__control49()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __ctrl2 = Me.__BuildControl__control51()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        " & vbCrLf & "                                                        "))
        __ctrl3 = Me.__BuildControl__control52()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                         "))
        __ctrl4 = Me.__BuildControl__control53()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
        __ctrl5 = Me.__BuildControl__control54()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
    End Sub

    ''' <summary>
    ''' Duration column built from the template in __BuildControl__control48. Header and item cells
    ''' are both right-aligned so the numbers line up under the title.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control47() As Global.System.Web.UI.WebControls.TemplateField
        Dim __ctrl As Global.System.Web.UI.WebControls.TemplateField
        __ctrl = New Global.System.Web.UI.WebControls.TemplateField()
        __ctrl.ItemTemplate = New Global.System.Web.UI.CompiledBindableTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control48), Nothing)
        __ctrl.ItemStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Right
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Right
        __ctrl.HeaderText = "Duration(Days)"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(10.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        ' RateHideColumnAdjust is set on both item and header cells, so any CSS rule for that
        ' class affects the whole column together.
        __ctrl.ItemStyle.CssClass = "RateHideColumnAdjust"
        __ctrl.HeaderStyle.CssClass = "RateHideColumnAdjust"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Rate column. {0:F2} formats fixed-point with two decimals using the current culture, so 12.5
    ''' shows as 12.50 and 100 as 100.00.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control55() As Global.System.Web.UI.WebControls.BoundField
        Dim __ctrl As Global.System.Web.UI.WebControls.BoundField
        __ctrl = New Global.System.Web.UI.WebControls.BoundField()
        __ctrl.DataField = "Rate"
        __ctrl.DataFormatString = "{0:F2}"
        __ctrl.HeaderStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Right
        __ctrl.ItemStyle.HorizontalAlign = Global.System.Web.UI.WebControls.HorizontalAlign.Right
        __ctrl.HeaderText = "Rate"
        __ctrl.ItemStyle.Width = New Global.System.Web.UI.WebControls.Unit(10.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        ' EMRInvgstRateHide is set on both header and item cells, keeping them styled as one
        ' column.
        __ctrl.ItemStyle.CssClass = "EMRInvgstRateHide"
        __ctrl.HeaderStyle.CssClass = "EMRInvgstRateHide"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the grid's Columns collection in the Add order used here. Columns render left to right
    ''' in that order, so inserting or moving a line changes column positions in every row. The nine
    ''' fields are: the templates from __BuildControl__control16 and __BuildControl__control31, the
    ''' Description template, the hidden plain Description, the hidden selection column, CPT, the
    ''' hidden Outlet, Duration and Rate.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control15(ByVal __ctrl As Global.System.Web.UI.WebControls.DataControlFieldCollection)
        Dim __ctrl1 As Global.System.Web.UI.WebControls.TemplateField = Me.__BuildControl__control16()
        __ctrl.Add(__ctrl1)
        Dim __ctrl2 As Global.System.Web.UI.WebControls.TemplateField = Me.__BuildControl__control31()
        __ctrl.Add(__ctrl2)
        Dim __ctrl3 As Global.System.Web.UI.WebControls.TemplateField = Me.__BuildControl__control34()
        __ctrl.Add(__ctrl3)
        Dim __ctrl4 As Global.System.Web.UI.WebControls.BoundField = Me.__BuildControl__control41()
        __ctrl.Add(__ctrl4)
        Dim __ctrl5 As Global.System.Web.UI.WebControls.TemplateField = Me.__BuildControl__control42()
        __ctrl.Add(__ctrl5)
        Dim __ctrl6 As Global.System.Web.UI.WebControls.BoundField = Me.__BuildControl__control45()
        __ctrl.Add(__ctrl6)
        Dim __ctrl7 As Global.System.Web.UI.WebControls.BoundField = Me.__BuildControl__control46()
        __ctrl.Add(__ctrl7)
        Dim __ctrl8 As Global.System.Web.UI.WebControls.TemplateField = Me.__BuildControl__control47()
        __ctrl.Add(__ctrl8)
        Dim __ctrl9 As Global.System.Web.UI.WebControls.BoundField = Me.__BuildControl__control55()
        __ctrl.Add(__ctrl9)
    End Sub

    ''' <summary>
    ''' Creates the item grid and stores it in grdItemSelection, so page code works with this same
    ''' instance. Its styles, pager and columns are filled at the end by __BuildControl__control11
    ''' through __BuildControl__control15.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlgrdItemSelection() As Global.System.Web.UI.WebControls.GridView
        Dim __ctrl As Global.System.Web.UI.WebControls.GridView
        __ctrl = New Global.System.Web.UI.WebControls.GridView()
        Me.grdItemSelection = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "grdItemSelection"
        ' With paging on and 100 rows per page, 250 data rows split into pages of 100, 100 and 50.
        ' Only the current page's rows are rendered.
        __ctrl.AllowPaging = True
        __ctrl.PageSize = 100
        __ctrl.CssClass = "TableData FS11 TableDataHover"
        ' Keeps the header row visible when the data source has no rows, so an empty list still
        ' shows the column titles.
        __ctrl.ShowHeaderWhenEmpty = True
        __ctrl.BorderWidth = New Global.System.Web.UI.WebControls.Unit(0.0R, Global.System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Width = New Global.System.Web.UI.WebControls.Unit(100.0R, Global.System.Web.UI.WebControls.UnitType.Percentage)
        ' Only the fields added in __BuildControl__control15 appear. Data source columns not bound
        ' there, such as PdCode or TaxPer, reach the page only through the template controls.
        __ctrl.AutoGenerateColumns = False
        __ctrl.CellSpacing = 0
        __ctrl.CellPadding = 2
        __ctrl.BorderStyle = Global.System.Web.UI.WebControls.BorderStyle.None
        ' Each helper receives the grid's existing style or settings object and fills it in place
        ' rather than returning a new one.
        Me.__BuildControl__control11(__ctrl.HeaderStyle)
        Me.__BuildControl__control12(__ctrl.RowStyle)
        Me.__BuildControl__control13(__ctrl.PagerStyle)
        Me.__BuildControl__control14(__ctrl.PagerSettings)
        Me.__BuildControl__control15(__ctrl.Columns)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden input stored in Hidden1. It renders with no initial value and posts back
    ''' whatever the client writes into it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidden1() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.Hidden1 = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "Hidden1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' hdnInsuranceNo follows the same pattern as hdnSchemeCode, hdnRoomCode, hdnCVSlno, hdnTRSlno
    ''' and hdnBedCode below. Each is a page-level hidden input assigned to its field and rendered
    ''' without a value, left for client script or other server code to fill.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnInsuranceNo() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnInsuranceNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnInsuranceNo"
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnSchemeCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnSchemeCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnSchemeCode"
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnRoomCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnRoomCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnRoomCode"
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnCVSlno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnCVSlno = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnCVSlno"
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnTRSlno() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnTRSlno = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnTRSlno"
        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnBedCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hdnBedCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnBedCode"
        Return __ctrl
    End Function

    ''' <summary>
    ''' hidResultEntry starts at "0", so code reading it on the first request gets a number rather
    ''' than nothing. Once the form posts, the submitted value replaces it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidResultEntry() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidResultEntry = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidResultEntry"
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' hidDurationcheck also starts at "0" and is overwritten by whatever value the form posts
    ''' back.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidDurationcheck() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hidDurationcheck = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidDurationcheck"
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Type button means a click does not submit the form by itself, and display none keeps it off
    ''' screen, so only script can trigger it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnhidItemCommand() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        Me.btnhidItemCommand = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnhidItemCommand"
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden input stored in hiddelecteditem, with its value set explicitly before
    ''' rendering. On postback the client's submitted value takes its place.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhiddelecteditem() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        Me.hiddelecteditem = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hiddelecteditem"
        __ctrl.Value = ""
        Return __ctrl
    End Function
End Class
End Namespace
