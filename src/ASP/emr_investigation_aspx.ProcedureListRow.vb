' Builds the controls for two template columns of a data-bound list and fills them from each row's
' data item. Each TemplateField builder hands the list a template delegate, which is called once
' for every row to append hidden inputs and HTML literals to that row's cell in a fixed order.
' Every child control registers a DataBinding handler. When the row is data bound, the handler
' casts its sender, takes the row's IDataItemContainer and reads one named column from DataItem
' into the input's Value or into a literal's slots. The handlers rely on the controls already
' sitting inside a bound row, and the row's data item is the only state they share.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
Partial Class emr_investigation_aspx
	Inherits Global.EMR_Investigation

	''' <summary>
	''' Runs when the containing row is data bound and copies the SchemeStatus column into this
	''' hidden input. Every __DataBinding__ handler below repeats this pattern: cast the sender,
	''' find the BindingContainer, then read one column by name. If a column is renamed, only the
	''' string literal in its handler needs to change.
	''' </summary>
	Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		' BindingContainer walks up the control tree to the row the template was instantiated
		' into. The cast throws if no IDataItemContainer is found, so the handler only works after
		' the input has been added to a row.
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		' Convert.ToString turns a Nothing or DBNull column value into an empty string, so the
		' hidden value is never Nothing. CurrentCulture only matters for numeric or date columns,
		' whose text then follows the server's culture.
		target.Value = System.Convert.ToString(Container.DataItem("SchemeStatus"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Creates the hidden input txtApprovalRequired and attaches its binding handler before
	''' returning it. If the handler were not attached before the row binds, the value would stay
	''' empty. Setting type to hidden keeps the rendered tag a hidden input.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control22() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "txtApprovalRequired"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
		Return __ctrl
	End Function

	''' <summary>
	''' Fills txtApprovalRequired from the ApprovalRequired column. The same column, together with
	''' Scheme, picks the approval icon in __DataBind__control33.
	''' </summary>
	Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("ApprovalRequired"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds txtOutletCode. The item template is instantiated once per bound row, so each row gets
	''' its own input with this ID.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control23() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "txtOutletCode"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control23
		Return __ctrl
	End Function

	''' <summary>
	''' Copies the OutletCode column of the current row into txtOutletCode as plain text.
	''' </summary>
	Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("OutletCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnProcType. Its binding handler reads a column whose name differs from the ID, so
	''' search by column name when tracing where the value comes from.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control24() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnProcType"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control24
		Return __ctrl
	End Function

	''' <summary>
	''' Maps the column named Type, not ProcType, into hdnProcType.
	''' </summary>
	Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("Type"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnReportType, which is filled from the ReportType column when the row binds.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control25() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnReportType"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control25
		Return __ctrl
	End Function

	''' <summary>
	''' Copies ReportType into the hidden input; an empty or null column gives an empty value.
	''' </summary>
	Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("ReportType"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnPdCode. PdCode is also written into data-pdcode attributes by
	''' __DataBind__control38, so each row carries the code in three places.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control26() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnPdCode"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
		Return __ctrl
	End Function

	''' <summary>
	''' Fills hdnPdCode from the PdCode column of the row's data item.
	''' </summary>
	Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnTemplate, whose value comes from the Template column.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control27() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnTemplate"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control27
		Return __ctrl
	End Function

	''' <summary>
	''' Copies the Template column into hdnTemplate as text.
	''' </summary>
	Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("Template"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnChecklistItem. Its handler reads pgc_OrderChecklist, a column name unrelated to
	''' the ID.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control28() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnChecklistItem"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control28
		Return __ctrl
	End Function

	''' <summary>
	''' Copies pgc_OrderChecklist into hdnChecklistItem.
	''' </summary>
	Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("pgc_OrderChecklist"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdnChecklistmandatItem, filled from the pgc_checklistmandat column.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdnChecklistmandatItem"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control29
		Return __ctrl
	End Function

	''' <summary>
	''' Copies pgc_checklistmandat into hdnChecklistmandatItem.
	''' </summary>
	Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("pgc_checklistmandat"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Builds hdntestGroupItem, filled from the testGroup column.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control30() As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
		__ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
		__ctrl.ID = "hdntestGroupItem"
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control30
		Return __ctrl
	End Function

	''' <summary>
	''' Stores testGroup as text. __DataBind__control38 compares the same column with "Y" to decide
	''' whether the group icon is shown.
	''' </summary>
	Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
		target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.Value = System.Convert.ToString(Container.DataItem("testGroup"), Global.System.Globalization.CultureInfo.CurrentCulture)
	End Sub

	''' <summary>
	''' Item template body for the column from __BuildControl__control16, called once per row with
	''' that row's cell as __ctrl. AddParsedSubObject appends children in call order, which fixes
	''' the render order: first the bound literal, then the eleven hidden inputs from
	''' __BuildControl__control20 through __BuildControl__control30, separated by whitespace
	''' literals.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub __BuildControl__control18(ByVal __ctrl As System.Web.UI.Control)
		' Built before any input, so its markup renders ahead of the hidden fields in the cell.
		Dim __ctrl1 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control19()
		Dim __ctrl2, __ctrl3, __ctrl4, __ctrl5, __ctrl6, __ctrl7, __ctrl8, __ctrl9, __ctrl10, __ctrl11, __ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
		Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
		__parser.AddParsedSubObject(__ctrl1)
		__ctrl2 = Me.__BuildControl__control20()
		__parser.AddParsedSubObject(__ctrl2)
		' Whitespace literals only change the layout of the HTML source. They are still real child
		' controls, so any code that finds controls by index must count them.
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl3 = Me.__BuildControl__control21()
		__parser.AddParsedSubObject(__ctrl3)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl4 = Me.__BuildControl__control22()
		__parser.AddParsedSubObject(__ctrl4)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl5 = Me.__BuildControl__control23()
		__parser.AddParsedSubObject(__ctrl5)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        " & vbCrLf & "                                                        "))
		__ctrl6 = Me.__BuildControl__control24()
		__parser.AddParsedSubObject(__ctrl6)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl7 = Me.__BuildControl__control25()
		__parser.AddParsedSubObject(__ctrl7)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        " & vbCrLf & "                                                         "))
		__ctrl8 = Me.__BuildControl__control26()
		__parser.AddParsedSubObject(__ctrl8)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                         "))
		__ctrl9 = Me.__BuildControl__control27()
		__parser.AddParsedSubObject(__ctrl9)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl10 = Me.__BuildControl__control28()
		__parser.AddParsedSubObject(__ctrl10)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl11 = Me.__BuildControl__control29()
		__parser.AddParsedSubObject(__ctrl11)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
		__ctrl12 = Me.__BuildControl__control30()
		__parser.AddParsedSubObject(__ctrl12)
		__parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
	End Sub

	''' <summary>
	''' Creates a TemplateField whose header comes from __BuildControl__control17 and whose rows
	''' come from __BuildControl__control18. Passing Nothing as the extract delegate means this
	''' field supplies no values when bound values are extracted for two-way binding. Because a
	''' HeaderTemplate is set, it is rendered instead of the empty HeaderText. Item cells are 150
	''' pixels wide.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control16() As System.Web.UI.WebControls.TemplateField
		Dim __ctrl As System.Web.UI.WebControls.TemplateField
		Dim __field As System.Web.UI.WebControls.TemplateField
		__field = New System.Web.UI.WebControls.TemplateField()
		__field.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control17)
		__field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf Me.__BuildControl__control18, Nothing)
		__field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
		__field.HeaderText = ""
		__field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
		__ctrl = __field
		Return __ctrl
	End Function

	''' <summary>
	''' Builds a literal with three static and two bound slots, rendered interleaved as static0,
	''' bound0, static1, bound1, static2. The result is one img tag whose src and title attributes
	''' are the bound strings.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control33() As System.Web.UI.DataBoundLiteralControl
		Dim __ctrl As System.Web.UI.DataBoundLiteralControl
		' The constructor counts must cover every index later passed to SetStaticString and
		' SetDataBoundString; an index outside them throws.
		__ctrl = New System.Web.UI.DataBoundLiteralControl(3, 2)
		__ctrl.TemplateControl = Me
		__ctrl.SetStaticString(0, vbCrLf & "                                                        <img src='")
		__ctrl.SetStaticString(1, "'" & vbCrLf & "                                                            title=""")
		__ctrl.SetStaticString(2, """" & vbCrLf & "                                                            style=""float: left"" />" & vbCrLf & "                                                    ")
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control33
		Return __ctrl
	End Function

	''' <summary>
	''' Chooses the approval icon for the row. For example, ApprovalRequired "Y" with Scheme "I"
	''' gives ../Img/ApprovalReq.png titled "Approval Required". ApprovalRequired "Y" with Scheme
	''' "O", or "N" with any Scheme, gives ../Img/NoImage16.png with an empty title.
	''' </summary>
	Public Sub __DataBind__control33(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.DataBoundLiteralControl
		target = CType(sender, System.Web.UI.DataBoundLiteralControl)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.SetDataBoundString(0, System.Convert.ToString(IIf(Container.DataItem("ApprovalRequired") = "Y" And Container.DataItem("Scheme") = "I", "../Img/ApprovalReq.png", "../Img/NoImage16.png"), Global.System.Globalization.CultureInfo.CurrentCulture))
		' Uses the same condition as the src slot, so the image and its tooltip always agree; if
		' the rule changes, change it in both lines.
		target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("ApprovalRequired") = "Y" And Container.DataItem("Scheme") = "I", "Approval Required", ""), Global.System.Globalization.CultureInfo.CurrentCulture))
	End Sub

	''' <summary>
	''' Item template body for __BuildControl__control31. Each row's cell receives only the approval
	''' image literal.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub __BuildControl__control32(ByVal __ctrl As System.Web.UI.Control)
		Dim __ctrl1 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control33()
		Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
		__parser.AddParsedSubObject(__ctrl1)
	End Sub

	''' <summary>
	''' Creates a TemplateField with only an item template, so the header cell shows the empty
	''' HeaderText. Items are 150 pixels wide, like the other column.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control31() As System.Web.UI.WebControls.TemplateField
		Dim __ctrl As System.Web.UI.WebControls.TemplateField
		Dim __field As System.Web.UI.WebControls.TemplateField
		__field = New System.Web.UI.WebControls.TemplateField()
		__field.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(AddressOf Me.__BuildControl__control32, Nothing)
		__field.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
		__field.HeaderText = ""
		__field.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
		__ctrl = __field
		Return __ctrl
	End Function

	''' <summary>
	''' Builds a literal with two static slots around one bound slot, so the row's Description sits
	''' between whitespace inside the div from __BuildControl__control36.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control37() As System.Web.UI.DataBoundLiteralControl
		Dim __ctrl As System.Web.UI.DataBoundLiteralControl
		__ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
		__ctrl.SetStaticString(0, vbCrLf & "                                                            ")
		__ctrl.SetStaticString(1, "                                                            " & vbCrLf & "                                                        ")
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control37
		Return __ctrl
	End Function

	''' <summary>
	''' Writes the row's Description column into the single bound slot; Nothing or DBNull yields an
	''' empty string.
	''' </summary>
	Public Sub __DataBind__control37(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.DataBoundLiteralControl
		target = CType(sender, System.Web.UI.DataBoundLiteralControl)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Description"), Global.System.Globalization.CultureInfo.CurrentCulture))
	End Sub

	''' <summary>
	''' Builds the divItem wrapper for the description. The fixed 15-pixel height, overflow hidden
	''' and text-overflow ellipsis cut long text to one visible line. The 80% width leaves room
	''' beside it for floated icons.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control36() As System.Web.UI.HtmlControls.HtmlGenericControl
		Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
		__ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
		__ctrl.TemplateControl = Me
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-overflow: ellipsis; overflow: hidden; float: left;width:80%;height:15px;")
		__ctrl.ID = "divItem"
		CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "ClsDescription")
		' The description literal is the div's only child, so the div's content is exactly the
		' bound Description and its surrounding whitespace.
		Dim __ctrl1 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control37()
		Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
		__parser.AddParsedSubObject(__ctrl1)
		Return __ctrl
	End Function

	''' <summary>
	''' Builds a literal with nine static and eight bound slots, interleaved into two img tags. The
	''' first, StatusItem, takes slots 0 to 2 (src, data-pdcode, style). The second, Favourites,
	''' takes slots 3 to 7 (data-pdcode, data-cocode, data-fav, src, title).
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Function __BuildControl__control38() As System.Web.UI.DataBoundLiteralControl
		Dim __ctrl As System.Web.UI.DataBoundLiteralControl
		__ctrl = New System.Web.UI.DataBoundLiteralControl(9, 8)
		__ctrl.TemplateControl = Me
		__ctrl.SetStaticString(0, vbCrLf & "                                                        <img class=""StatusItem"" src='")
		__ctrl.SetStaticString(1, "' data-pdcode='")
		__ctrl.SetStaticString(2, "'" & vbCrLf & "                                                             style='")
		__ctrl.SetStaticString(3, "' />" & vbCrLf & "                                                        <img class=""Favourites"" data-pdcode='")
		__ctrl.SetStaticString(4, "' data-cocode='")
		__ctrl.SetStaticString(5, "' data-fav='")
		__ctrl.SetStaticString(6, "'" & vbCrLf & "                                                            src='")
		__ctrl.SetStaticString(7, "'" & vbCrLf & "                                                            title=""")
		__ctrl.SetStaticString(8, """" & vbCrLf & "                                                            style=""float: right; cursor: pointer;"" />" & vbCrLf & "                                                        ")
		AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control38
		Return __ctrl
	End Function

	''' <summary>
	''' Fills the eight slots from the row's data item. For example, testGroup "Y" with Favourite
	''' "N" renders group.png floated left, plus NotInFavorite.png with data-fav 0 and the title
	''' "Click to Add to favourites".
	''' </summary>
	Public Sub __DataBind__control38(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim Container As System.Web.UI.IDataItemContainer
		Dim target As System.Web.UI.DataBoundLiteralControl
		target = CType(sender, System.Web.UI.DataBoundLiteralControl)
		Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
		' Any testGroup value other than "Y" still emits an img tag, with the blank NoImage16
		' image.
		target.SetDataBoundString(0, System.Convert.ToString(IIf(Container.DataItem("testGroup") = "Y", "../Img/group.png", "../Img/NoImage16.png"), Global.System.Globalization.CultureInfo.CurrentCulture))
		target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture))
		' Pairs with the src choice above: a non-group row also gets display:none, so its status
		' image takes no space.
		target.SetDataBoundString(2, System.Convert.ToString(IIf(Container.DataItem("testGroup") = "Y", "vertical-align: middle;margin-left: 4px;float:left;", "display:none;"), Global.System.Globalization.CultureInfo.CurrentCulture))
		target.SetDataBoundString(3, System.Convert.ToString(Container.DataItem("PdCode"), Global.System.Globalization.CultureInfo.CurrentCulture))
		' CoCode travels only in the Favourites image's data-cocode attribute. The image therefore
		' carries both codes, PdCode and CoCode, that identify the row.
		target.SetDataBoundString(4, System.Convert.ToString(Container.DataItem("CoCode"), Global.System.Globalization.CultureInfo.CurrentCulture))
		' Exposes the favourite state as 1 or 0 in markup. The next two slots use the same
		' Favourite test, so the flag, the icon and the tooltip stay consistent.
		target.SetDataBoundString(5, System.Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "1", "0"), Global.System.Globalization.CultureInfo.CurrentCulture))
		target.SetDataBoundString(6, System.Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png"), Global.System.Globalization.CultureInfo.CurrentCulture))
		' With Favourite "Y" the tooltip offers removal; with any other value it offers adding.
		target.SetDataBoundString(7, System.Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites"), Global.System.Globalization.CultureInfo.CurrentCulture))
	End Sub

End Class
End Namespace
