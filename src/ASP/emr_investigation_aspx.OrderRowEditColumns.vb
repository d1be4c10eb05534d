' Builds the row templates for the columns of an order grid: a Rate column, a change-to-future
' column with a button and a date box, a Remarks text area, a hidden approval checkbox column, a
' Low/High priority list, and an action column with remove, pathology and radiology buttons. It
' also builds a heading block and a pair of plain yes/no checkboxes with a hidden value. Each
' TemplateField builder gives a template builder a delegate to a Sub, and that Sub fills the cell
' container with literal whitespace and the controls from the matching control builder. Controls
' that show row data attach a DataBinding handler. At bind time, that handler reads the current
' row by column name through the binding container's DataItem. Each command button carries a
' CommandName and a CommandArgument built from PdCode, so the command event raised inside a row
' identifies its item.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' Fills one Rate cell each time the item template is instantiated. The literal line breaks and
    ''' spaces between the two controls keep the markup's whitespace, so the rendered spacing
    ''' matches the layout.
    ''' </summary>
    Private Sub __BuildControl__control139(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl140 As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControl__control140()
        __parser.AddParsedSubObject(__ctrl140)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                     "))

        Dim __ctrl142 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control142()
        __parser.AddParsedSubObject(__ctrl142)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    ''' <summary>
    ''' The item template is bindable but passes Nothing as the value-extraction delegate. Values in
    ''' the cell are therefore not pulled back through two-way binding; reading them means finding
    ''' the control in the row.
    ''' </summary>
    Private Function __BuildControl__control138() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control139), Nothing)

        __ctrl.HeaderText = "Rate"

        __ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(70.0, System.Web.UI.WebControls.UnitType.Pixel)

        __ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Right

        __ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Right

        ' The same CSS class goes on both the item cells and the header cell, so one style rule
        ' governs the whole column, header included.
        __ctrl.ItemStyle.CssClass = "EMRInvgstRateHide"

        __ctrl.HeaderStyle.CssClass = "EMRInvgstRateHide"


        Return __ctrl

    End Function

    ''' <summary>
    ''' The header content for the change-to-future column is a single literal read from the page's
    ''' stored resource text, not a tree of controls.
    ''' </summary>
    Private Sub __BuildControl__control144(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5452, 402, True))

    End Sub

    ''' <summary>
    ''' Clicking raises a command named ChangetoFuture. Its argument, the row's PdCode, is filled in
    ''' at bind time by the handler below.
    ''' </summary>
    Private Function __BuildControl__control146() As System.Web.UI.WebControls.ImageButton

        Dim __ctrl As New System.Web.UI.WebControls.ImageButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnfuturereq"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "cursor: pointer; border: 0px; padding: 0px;vertical-align: middle;")
        __ctrl.ToolTip = "Change to future"
        __ctrl.CommandName = "ChangetoFuture"
        __ctrl.ImageUrl = "../Img/Letters.png"

        ' The argument is set in DataBinding rather than here because the row's data item exists
        ' only once the grid binds.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control146

        Return __ctrl

    End Function

    ''' <summary>
    ''' DataItem is indexed by column name through late binding on the row object. A missing or
    ''' misspelled column therefore fails at run time, not at compile time.
    ''' </summary>
    Public Sub __DataBinding__control146(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' Convert.ToString turns a DBNull PdCode into an empty string, which gives an empty
        ' argument instead of an error.
        __ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control147() As System.Web.UI.HtmlControls.HtmlInputText

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtfuturedate"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "datepick")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 71px; text-align: center;")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        ' With readonly set, the browser still posts the box's value, but the user cannot type
        ' into it directly.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control147

        Return __ctrl

    End Function

    Public Sub __DataBinding__control147(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' FUTUREDATE is formatted with the server's current culture, so a DateTime value shows in
        ' that culture's default pattern. A DBNull value leaves the box empty.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("FUTUREDATE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the change-to-future cell with the button first and the date box after it.
    ''' </summary>
    Private Sub __BuildControl__control145(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl146 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control146()
        __parser.AddParsedSubObject(__ctrl146)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl147 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control147()
        __parser.AddParsedSubObject(__ctrl147)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    ''' <summary>
    ''' The header uses CompiledTemplateBuilder, the non-bindable form, because the header content
    ''' has no data expressions.
    ''' </summary>
    Private Function __BuildControl__control143() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control144))

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control145), Nothing)

        ' When a header template is present, the template is what renders in the header cell
        ' rather than this HeaderText.
        __ctrl.HeaderText = "Change to future"

        ' Width here is a percentage of the table, unlike the Rate column's fixed 70 pixels.
        __ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(15.0, System.Web.UI.WebControls.UnitType.Percentage)

        __ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center

        __ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center


        Return __ctrl

    End Function

    ''' <summary>
    ''' The literal has one static slot and one data-bound slot. The handler below fills data-bound
    ''' slot 0 on each bind.
    ''' </summary>
    Private Function __BuildControl__control151() As System.Web.UI.DataBoundLiteralControl

        Dim __ctrl As New System.Web.UI.DataBoundLiteralControl(1, 1)

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control151

        Return __ctrl

    End Function

    Public Sub __DataBind__control151(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)

        ' The text area is not a naming container, so BindingContainer reaches past it to the grid
        ' row holding the data item.
        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' Remarks become the body of the textarea, HTML-encoded, so the stored text is what
        ' appears as its starting value.
        __ctrl.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("Remarks"), System.Globalization.CultureInfo.CurrentCulture)))

    End Sub

    ''' <summary>
    ''' Builds the Remarks text area, whose inner content is the bound literal rather than a Value
    ''' set directly.
    ''' </summary>
    Private Function __BuildControl__control150() As System.Web.UI.HtmlControls.HtmlTextArea

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlTextArea()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "txtRemarks"
        ' Rows and Cols give the default box size, but the inline width of 95 percent sets the
        ' rendered width.
        __ctrl.Rows = 1
        __ctrl.Cols = 30
        ' The 2000-character cap is a browser attribute; nothing in this code checks the length on
        ' the server.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 95%")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Dictionary ")
        Dim __parsernew151 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control151()
        CType(__ctrl, System.Web.UI.IParserAccessor).AddParsedSubObject(__parsernew151)
        Return __ctrl

    End Function

    Private Sub __BuildControl__control149(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl150 As System.Web.UI.HtmlControls.HtmlTextArea = Me.__BuildControl__control150()
        __parser.AddParsedSubObject(__ctrl150)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    ''' <summary>
    ''' The Remarks column takes a quarter of the table width and left-aligns its header.
    ''' </summary>
    Private Function __BuildControl__control148() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control149), Nothing)

        __ctrl.HeaderText = "Remarks"

        __ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(25.0, System.Web.UI.WebControls.UnitType.Percentage)

        __ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left


        Return __ctrl

    End Function

    ''' <summary>
    ''' Nothing binds this checkbox's checked state, so each rebuilt row starts with it unchecked.
    ''' </summary>
    Private Function __BuildControl__control154() As System.Web.UI.HtmlControls.HtmlInputCheckBox

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkAppReq"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "ChkClass")

        Return __ctrl

    End Function

    Private Sub __BuildControl__control153(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl154 As System.Web.UI.HtmlControls.HtmlInputCheckBox = Me.__BuildControl__control154()
        __parser.AddParsedSubObject(__ctrl154)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    Private Function __BuildControl__control152() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control153), Nothing)

        __ctrl.HeaderText = "Appr. Req."

        __ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(5.0, System.Web.UI.WebControls.UnitType.Percentage)

        __ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left

        ' A field with Visible False is not rendered, so neither the checkbox nor its header
        ' reaches the browser until Visible is set to True.
        __ctrl.Visible = False


        Return __ctrl

    End Function

    ''' <summary>
    ''' Maps display text Low to the posted code L.
    ''' </summary>
    Private Function __BuildControl__control159() As System.Web.UI.WebControls.ListItem

        Dim __ctrl As New System.Web.UI.WebControls.ListItem()

        __ctrl.Value = "L"

        __ctrl.Text = "Low"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Maps display text High to the posted code H.
    ''' </summary>
    Private Function __BuildControl__control160() As System.Web.UI.WebControls.ListItem

        Dim __ctrl As New System.Web.UI.WebControls.ListItem()

        __ctrl.Value = "H"

        __ctrl.Text = "High"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Low is added before High, so when no selection is made the list shows Low and posts L.
    ''' </summary>
    Private Sub __BuildControl__control158(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)

        Dim listItem1 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control159()
        __ctrl.Add(listItem1)

        Dim listItem2 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control160()
        __ctrl.Add(listItem2)

    End Sub

    ''' <summary>
    ''' The priority list has no data binding of its own. The row's stored priority goes into the
    ''' hidden field built next to it.
    ''' </summary>
    Private Function __BuildControl__control157() As System.Web.UI.WebControls.DropDownList

        Dim __ctrl As New System.Web.UI.WebControls.DropDownList()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "cmbPriority"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "width: 66px;")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Clspriority")
        ' Items are added directly at build time, so every row starts with the same two choices.
        Me.__BuildControl__control158(__ctrl.Items)

        Return __ctrl

    End Function

    Private Function __BuildControl__control161() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "hidProcedurePriority"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control161

        Return __ctrl

    End Function

    ''' <summary>
    ''' Copies ProcedurePriority into the hidden field's value; DBNull becomes an empty string
    ''' through Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control161(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        __ctrl.Value = System.Convert.ToString(Container.DataItem("ProcedurePriority"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Sub __BuildControl__control156(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl157 As System.Web.UI.WebControls.DropDownList = Me.__BuildControl__control157()
        __parser.AddParsedSubObject(__ctrl157)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl161 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control161()
        __parser.AddParsedSubObject(__ctrl161)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    ''' <summary>
    ''' The Priority column gets 5 percent of the width and a left-aligned header.
    ''' </summary>
    Private Function __BuildControl__control155() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control156), Nothing)

        __ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left

        __ctrl.HeaderText = "Priority"

        __ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(5.0, System.Web.UI.WebControls.UnitType.Percentage)


        Return __ctrl

    End Function

    ''' <summary>
    ''' Clicking raises the RemoveItem command with the row's PdCode as its argument. The float
    ''' keeps the button at the right edge of its cell.
    ''' </summary>
    Private Function __BuildControl__control164() As System.Web.UI.WebControls.ImageButton

        Dim __ctrl As New System.Web.UI.WebControls.ImageButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnRemove"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "float: right; cursor: pointer; border: 0px; padding: 0px;")
        __ctrl.ToolTip = "Remove from List"
        __ctrl.CommandName = "RemoveItem"
        __ctrl.ImageUrl = "../Img/boxClose.png"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control164

        Return __ctrl

    End Function

    Public Sub __DataBinding__control164(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        __ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Starts hidden and has no image source set here, so it renders only once Visible is set to
    ''' True.
    ''' </summary>
    Private Function __BuildControl__control165() As System.Web.UI.HtmlControls.HtmlImage

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlImage()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "imgBillStatus"
        __ctrl.Visible = False

        Return __ctrl

    End Function

    Private Sub __BuildControl__control163(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl164 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control164()
        __parser.AddParsedSubObject(__ctrl164)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

        Dim __ctrl165 As System.Web.UI.HtmlControls.HtmlImage = Me.__BuildControl__control165()
        __parser.AddParsedSubObject(__ctrl165)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

    End Sub

    ''' <summary>
    ''' This action column has no header text or width, so it takes whatever width the other columns
    ''' leave.
    ''' </summary>
    Private Function __BuildControl__control162() As System.Web.UI.WebControls.TemplateField

        Dim __ctrl As New System.Web.UI.WebControls.TemplateField()

        __ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control163), Nothing)


        Return __ctrl

    End Function

    ''' <summary>
    ''' Raises PATHREQUEST with a composite argument and is shown only for some report types, as
    ''' decided at bind time.
    ''' </summary>
    Private Function __BuildControl__control168() As System.Web.UI.WebControls.ImageButton

        Dim __ctrl As New System.Web.UI.WebControls.ImageButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnPathRequest"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "float: right; cursor: pointer; border: 0px; padding: 0px;")
        __ctrl.ToolTip = "Pathology Examination Request "
        __ctrl.ImageUrl = "../Img/Pathology.png"
        __ctrl.CommandName = "PATHREQUEST"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control168

        Return __ctrl

    End Function

    Public Sub __DataBinding__control168(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The inner IIf substitutes "X" for a DBNull REPORTTYPE before the comparison, so nulls
        ' never reach the equality test. For example, "H" shows the button, while DBNull (becoming
        ' "X") and "R" both hide it.
        __ctrl.Visible = IIf(IIf(Not IsDBNull(Container.DataItem("REPORTTYPE")), Container.DataItem("REPORTTYPE"), "X") = "H", True, False)
        ' Joins PdCode and ItemSlno with a semicolon. For example, PdCode "P100" and ItemSlno "3"
        ' give "P100;3", so the receiver can split the pair and tell apart rows that share a
        ' PdCode.
        __ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode") + ";" + Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control169() As System.Web.UI.WebControls.ImageButton

        Dim __ctrl As New System.Web.UI.WebControls.ImageButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnRadChecklist"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "float: right; cursor: pointer; border: 0px; padding: 0px;")
        __ctrl.ToolTip = "Radiology Checklist"
        __ctrl.ImageUrl = "../Img/concent.png"
        __ctrl.CommandName = "RADCHECKLIST"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control169

        Return __ctrl

    End Function

    ''' <summary>
    ''' Binds the radiology button's visibility and argument from the same row.
    ''' </summary>
    Public Sub __DataBinding__control169(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' Uses ToString rather than an IsDBNull check, since DBNull.ToString returns an empty
        ' string. A null flag therefore hides the button just as "N" does, and only "Y" shows it.
        __ctrl.Visible = IIf(Container.DataItem("pgc_OrderChecklist").ToString = "Y", True, False)
        ' Uses the same PdCode;ItemSlno argument format as the pathology button, so both commands
        ' can be parsed the same way.
        __ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("PdCode") + ";" + Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' A heading block whose inner markup is a stored resource literal.
    ''' </summary>
    Private Function __BuildControl__control171() As System.Web.UI.HtmlControls.HtmlGenericControl

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "divHeadings")
        ' border-box keeps padding and border inside the full 100 percent width instead of adding
        ' to it.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100% !important;box-sizing: border-box;")
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5854, 844, True))

        Return __ctrl

    End Function

    ''' <summary>
    ''' The yes and no checkboxes carry no binding, so their checked state is not set from the row
    ''' here.
    ''' </summary>
    Private Function __BuildControl__control173() As System.Web.UI.HtmlControls.HtmlInputCheckBox

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkPlainYes"

        Return __ctrl

    End Function

    Private Function __BuildControl__control174() As System.Web.UI.HtmlControls.HtmlInputCheckBox

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox()
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkPlainNo"

        Return __ctrl

    End Function

    ''' <summary>
    ''' A hidden field holding the row's Plain value, which the browser posts back alongside the two
    ''' checkboxes.
    ''' </summary>
    Private Function __BuildControl__control175() As System.Web.UI.HtmlControls.HtmlInputHidden

        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden()
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPlain"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control175

        Return __ctrl

    End Function

    Public Sub __DataBinding__control175(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Dim Container As System.Web.UI.IDataItemContainer = CType(__ctrl.BindingContainer, System.Web.UI.IDataItemContainer)

        ' A DBNull Plain value becomes an empty string, so the hidden field is present but empty
        ' for rows without a value.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("Plain"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

End Class
End Namespace
