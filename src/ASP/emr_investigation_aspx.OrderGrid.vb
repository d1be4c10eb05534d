Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' Builds the Yes box of the IV contrast pair. Its ID is the value that the neighbouring
    ''' label's for attribute names in __BuildControl__control172. The box has no DataBinding
    ''' handler, so nothing in this builder sets its checked state from the row. Of the three IV
    ''' contrast controls, only hdnIVContrast (__BuildControl__control178) receives the row's value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control176() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkIVContrastYes"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the No box of the IV contrast pair. Each call returns a new instance, so every grid
    ''' row gets its own box. The GridViewRow naming container keeps the repeated ID
    ''' "chkIVContrastNo" distinct between rows.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control177() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkIVContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field that carries the row's IVContrast value. The handler is only attached here; the
    ''' value is filled in when DataBind runs over the grid row, not when the control is built.
    ''' Until then the field renders with no value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control178() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnIVContrast"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control178
        Return ctrl
    End Function

    ''' <summary>
    ''' BindingContainer is the row that holds this template instance, and its DataItem is that
    ''' row's record. DataItem("IVContrast") is a late-bound default-member lookup, so whatever the
    ''' grid is bound to must expose a field with exactly that name. Convert.ToString turns Nothing
    ''' or DBNull into an empty string, so a null column gives value="" and not an error.
    ''' </summary>
    Public Sub __DataBinding__control178(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("IVContrast"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Rectal contrast Yes box. It forms a trio with chkRectalContrastNo and hdnRectalContrast,
    ''' built the same way as the IV contrast trio, with no binding on the box itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control179() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkRectalContrastYes"
        Return ctrl
    End Function

    ''' <summary>
    ''' Rectal contrast No box, built as a fresh unbound instance on every call. Its ID must stay in
    ''' step with the label literal that follows it in __BuildControl__control172.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control180() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkRectalContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field for the row's RectalContrast value, filled by __DataBinding__control181 when
    ''' the row is data-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control181() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRectalContrast"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control181
        Return ctrl
    End Function

    ''' <summary>
    ''' Same lookup as the IV contrast handler, reading the RectalContrast field of the row's data
    ''' item. A missing value becomes an empty string, and the field name must exist on the bound
    ''' record.
    ''' </summary>
    Public Sub __DataBinding__control181(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("RectalContrast"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Oral contrast Yes box, third of the contrast trios. Like the others, it has no server-side
    ''' binding of its own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control182() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkOralContrastYes"
        Return ctrl
    End Function

    ''' <summary>
    ''' Oral contrast No box. Its ID must match the label literal "chkOralContrastNo" in the details
    ''' block.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control183() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkOralContrastNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field for the row's OralContrast value, populated only during data binding.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control184() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnOralContrast"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control184
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the row's OralContrast field into the hidden field's value, using the current culture
    ''' for conversion. Nothing or DBNull give an empty value.
    ''' </summary>
    Public Sub __DataBinding__control184(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("OralContrast"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' DataBoundLiteralControl(1, 1) reserves one static-string slot and one data-bound slot. Only
    ''' data-bound slot 0 is ever written, by __DataBind__control186, and no static string is set in
    ''' this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control186() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        AddHandler ctrl.DataBinding, AddressOf __DataBind__control186
        Return ctrl
    End Function

    ''' <summary>
    ''' The Mannitol value becomes the raw text between the textarea tags, so it is HTML-encoded
    ''' first. For example, a stored value a&lt;b renders as a&amp;lt;b and the browser shows the
    ''' original characters. Nothing or DBNull leave the textarea empty.
    ''' </summary>
    Public Sub __DataBind__control186(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("Mannitol"), CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Textarea whose content is the bound literal from __BuildControl__control186, added as a
    ''' parsed child so it renders between the opening and closing tags. The maxlength of 2000 is an
    ''' HTML attribute, so only the browser limits typing by it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control185() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        ctrl.ID = "txtMannitol"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Dictionary ")
        Dim literal As DataBoundLiteralControl = __BuildControl__control186()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(literal)
        Return ctrl
    End Function

    ''' <summary>
    ''' Assembles the details block in render order. First comes a resource literal (offset 6698,
    ''' length 337). Then, for each of the plain, IV, rectal and oral rows, it adds a Yes box, its
    ''' label, a No box, its label and the hidden field, separated by literal table markup. The
    ''' Mannitol textarea and the closing table tags come last. Children render in the order
    ''' AddParsedSubObject is called. The for values inside the label literals repeat the IDs set in
    ''' the builder methods, so renaming an ID also means editing these strings.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control172() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        ctrl.ID = "divraddetails"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 8px; border: 1px solid #d2cbcb;box-sizing: border-box;")
        Dim plainYes, oralYes, oralNo As HtmlInputCheckBox
        Dim oralHidden As HtmlInputHidden
        Dim mannitolText As HtmlTextArea
        Dim plainNo As HtmlInputCheckBox
        Dim plainHidden As HtmlInputHidden
        Dim ivYes, ivNo As HtmlInputCheckBox
        Dim ivHidden As HtmlInputHidden
        Dim rectalYes, rectalNo As HtmlInputCheckBox
        Dim rectalHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        ' The text of this literal is read from the page's string resource at the given offset and
        ' length. It depends on SetStringResourcePointer having run in FrameworkInitialize before
        ' the control tree is built.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6698, 337, True))
        plainYes = __BuildControl__control173()
        parser.AddParsedSubObject(plainYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkPlainYes"">Yes</label>" & vbCrLf & "                                                                    "))
        plainNo = __BuildControl__control174()
        parser.AddParsedSubObject(plainNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkPlainNo"">No</label>" & vbCrLf & "                                                                    "))
        plainHidden = __BuildControl__control175()
        parser.AddParsedSubObject(plainHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> IV Contrast</td><td>:</td><td>"))
        ' The IV contrast trio goes in here, after the plain row's closing cells and the literal
        ' that opens the IV Contrast row. This keeps the row's Yes/No/hidden controls inside its
        ' third table cell.
        ivYes = __BuildControl__control176()
        parser.AddParsedSubObject(ivYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkIVContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        ivNo = __BuildControl__control177()
        parser.AddParsedSubObject(ivNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkIVContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        ivHidden = __BuildControl__control178()
        parser.AddParsedSubObject(ivHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Rectal Contrast</td><td>:</td><td>"))
        rectalYes = __BuildControl__control179()
        parser.AddParsedSubObject(rectalYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkRectalContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        rectalNo = __BuildControl__control180()
        parser.AddParsedSubObject(rectalNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkRectalContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        rectalHidden = __BuildControl__control181()
        parser.AddParsedSubObject(rectalHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Oral Contrast</td><td>:</td><td>"))
        oralYes = __BuildControl__control182()
        parser.AddParsedSubObject(oralYes)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkOralContrastYes"">Yes</label>" & vbCrLf & "                                                                    "))
        oralNo = __BuildControl__control183()
        parser.AddParsedSubObject(oralNo)
        parser.AddParsedSubObject(New LiteralControl("<label for=""chkOralContrastNo"">No</label>" & vbCrLf & "                                                                    "))
        oralHidden = __BuildControl__control184()
        parser.AddParsedSubObject(oralHidden)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                <tr>" & vbCrLf & "                                                                    <td> Mannitol</td> <td>:</td> <td>"))
        ' The Mannitol textarea is the last input. The literal after it closes its row and the
        ' whole table, so it must stay the final child.
        mannitolText = __BuildControl__control185()
        parser.AddParsedSubObject(mannitolText)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                " & vbCrLf & "                                                                </table>" & vbCrLf & "                                                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Clear button, hidden from the start with display:none. Setting type to button keeps a click
    ''' from submitting the form. No server-side handler is attached in this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control187() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Clear"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton btnCheckListClear")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px;display:none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' OK button, 80px wide and visible. Like Clear, it is type button and has no server event
    ''' wired here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control188() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "OK"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton btnCheckListOK")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Checklist popup container, hidden at first and stacked at z-index 1000. Its children are the
    ''' header block, the details block from __BuildControl__control172, resource literal 7035/303,
    ''' and then the Clear and OK buttons, in that order. Setting TemplateControl to the page ties
    ''' the div to this page.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control170() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        ctrl.TemplateControl = Me
        ctrl.ID = "divRadChecklist"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none; z-index: 1000;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "divRadChecklist LGBorder ")
        Dim headerDiv, detailsDiv As HtmlGenericControl
        Dim clearButton, okButton As HtmlInputButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        headerDiv = __BuildControl__control171()
        parser.AddParsedSubObject(headerDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        detailsDiv = __BuildControl__control172()
        parser.AddParsedSubObject(detailsDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7035, 303, True))
        clearButton = __BuildControl__control187()
        parser.AddParsedSubObject(clearButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        okButton = __BuildControl__control188()
        parser.AddParsedSubObject(okButton)
        parser.AddParsedSubObject(New LiteralControl("                        " & vbCrLf & "                                                                " & vbCrLf & "                                                            </div>" & vbCrLf & "                                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Item template body for the last grid column. The template builder calls it once per row, and
    ''' each call creates new ImageButtons and a new checklist div. Every row therefore has its own
    ''' copy of the whole checklist.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control167(ByVal __ctrl As Control)
        Dim firstButton, secondButton As ImageButton
        Dim checklistDiv As HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
        firstButton = __BuildControl__control168()
        parser.AddParsedSubObject(firstButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
        secondButton = __BuildControl__control169()
        parser.AddParsedSubObject(secondButton)
        parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "                                                        "))
        checklistDiv = __BuildControl__control170()
        parser.AddParsedSubObject(checklistDiv)
        parser.AddParsedSubObject(New LiteralControl("     " & vbCrLf & "                                                "))
    End Sub

    ''' <summary>
    ''' The second argument to CompiledBindableTemplateBuilder is Nothing, so no extract method is
    ''' supplied. This template returns no two-way bound values to the grid.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control166() As TemplateField
        Dim field As New TemplateField()
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control167), Nothing)
        Return field
    End Function

    ''' <summary>
    ''' Adds the grid's columns. The order of the Add calls is the left-to-right column order and
    ''' also the index order of grdItem.Columns. The fields are TemplateFields except the two
    ''' BoundFields from __BuildControl__control124 and __BuildControl__control129.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control67(ByVal __ctrl As DataControlFieldCollection)
        Dim field68 As TemplateField = __BuildControl__control68()
        __ctrl.Add(field68)
        Dim field138, field143, field148, field152, field155, field162, field166 As TemplateField
        Dim field111 As TemplateField = __BuildControl__control111()
        __ctrl.Add(field111)
        Dim field114 As TemplateField = __BuildControl__control114()
        __ctrl.Add(field114)
        Dim field118 As TemplateField = __BuildControl__control118()
        __ctrl.Add(field118)
        Dim field124 As BoundField = __BuildControl__control124()
        __ctrl.Add(field124)
        Dim field125 As TemplateField = __BuildControl__control125()
        __ctrl.Add(field125)
        Dim field129 As BoundField = __BuildControl__control129()
        __ctrl.Add(field129)
        Dim field130 As TemplateField = __BuildControl__control130()
        __ctrl.Add(field130)
        Dim field134 As TemplateField = __BuildControl__control134()
        __ctrl.Add(field134)
        field138 = __BuildControl__control138()
        __ctrl.Add(field138)
        field143 = __BuildControl__control143()
        __ctrl.Add(field143)
        field148 = __BuildControl__control148()
        __ctrl.Add(field148)
        field152 = __BuildControl__control152()
        __ctrl.Add(field152)
        field155 = __BuildControl__control155()
        __ctrl.Add(field155)
        field162 = __BuildControl__control162()
        __ctrl.Add(field162)
        ' Added last, so the checklist template column is the right-most column.
        field166 = __BuildControl__control166()
        __ctrl.Add(field166)
    End Sub

    ''' <summary>
    ''' Stores the new GridView in the grdItem field before configuring it. AutoGenerateColumns =
    ''' False means only the columns from __BuildControl__control67 appear. ShowHeaderWhenEmpty
    ''' keeps the header row visible when the source has zero rows. Header and row styles are set
    ''' before the columns are added.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlgrdItem() As GridView
        Dim ctrl As New GridView()
        grdItem = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "grdItem"
        ctrl.CssClass = "TableData FS11 TableDataHover"
        ctrl.ShowHeaderWhenEmpty = True
        ctrl.BorderWidth = New Unit(0.0R, UnitType.Pixel)
        ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        ctrl.AutoGenerateColumns = False
        ctrl.CellSpacing = 0
        ctrl.CellPadding = 2
        ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.None
        __BuildControl__control65(ctrl.HeaderStyle)
        __BuildControl__control66(ctrl.RowStyle)
        __BuildControl__control67(ctrl.Columns)
        Return ctrl
    End Function

    ''' <summary>
    ''' Content of the upditem panel: the grid, framed by whitespace literals. It runs when the
    ''' panel instantiates its template, not when the page tree is first built.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control64(ByVal __ctrl As Control)
        Dim grid As GridView
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        grid = __BuildControlgrdItem()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
    End Sub

    ''' <summary>
    ''' The grid lives in this UpdatePanel's ContentTemplate, so __BuildControlgrdItem runs only
    ''' when the panel instantiates the template. Code that reads grdItem before that sees Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlupditem() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        upditem = ctrl
        ctrl.TemplateControl = Me
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control64))
        ctrl.ID = "upditem"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field at page level outside the grid, assigned to hidProStatus. It has no initial
    ''' value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidProStatus() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidProStatus = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidProStatus"
        Return ctrl
    End Function

    ''' <summary>
    ''' First option of dpSelect, value L shown as Low.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control189() As ListItem
        Dim item As New ListItem()
        item.Value = "L"
        item.Text = "Low"
        Return item
    End Function

    ''' <summary>
    ''' Second option, value H shown as High.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control190() As ListItem
        Dim item As New ListItem()
        item.Value = "H"
        item.Text = "High"
        Return item
    End Function

    ''' <summary>
    ''' Low is added before High. Since neither item is marked Selected, the browser starts with the
    ''' first option, L.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldpSelect() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        dpSelect = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "select"
        ctrl.ID = "dpSelect"
        Dim lowItem As ListItem = __BuildControl__control189()
        Dim highItem As ListItem
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(lowItem)
        highItem = __BuildControl__control190()
        parser.AddParsedSubObject(highItem)
        Return ctrl
    End Function

    ''' <summary>
    ''' Template selection box. It is absolutely positioned, capped at 250px height and hidden with
    ''' display:none. Its only child is the heading literal, so any list inside it must be added at
    ''' run time.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDivTemp() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivTemp = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivTemp"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute;" & vbCrLf & "                                        bottom: 175px; left: 50%; max-height: 250px; height: auto; width: 60%; display: none;z-index:10px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <h4 style='margin-top: 8px;'>" & vbCrLf & "                                            Template Selection</h4>" & vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Free-text box for other investigations. The maxlength of 1950 is enforced only by the
    ''' browser. Resize is turned off, and the height is capped by the inline style.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtOtherInvgst() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtOtherInvgst = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "txtOtherInvgst"
        ctrl.ID = "txtOtherInvgst"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "1950")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 99%; margin-top: 0px; max-height: 43px; max-width: 99%;height: 34px; resize: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Comment box with a browser-side limit of 500 characters and the same fixed-height style as
    ''' txtOtherInvgst.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtComment() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtComment = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "textfield"
        ctrl.ID = "txtComment"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 99%; margin-top: 0px; max-height: 43px; max-width: 99%;height: 34px; resize: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field hdnOpnKey, built empty and kept on the page field for server code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnOpnKey() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnOpnKey = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnOpnKey"
        Return ctrl
    End Function

    ''' <summary>
    ''' Lab dropdown. AutoPostBack = True makes a selection change post the page back. It is hidden
    ''' through the inline Style attribute, which is written out as given. The Mandatory class is
    ''' added through the attribute accessor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlcmbLab() As DropDownList
        Dim ctrl As New DropDownList()
        cmbLab = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("name", "cmbLab")
        ctrl.ID = "cmbLab"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Select Lab")
        ctrl.AutoPostBack = True
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px; width: 98%;display:none;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return ctrl
    End Function

    ''' <summary>
    ''' The literal child becomes the Label's Text, so lblUnbilledAmt starts as "0.00" until server
    ''' code sets it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblUnbilledAmt() As Label
        Dim ctrl As New Label()
        lblUnbilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblUnbilledAmt"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("0.00"))
        Return ctrl
    End Function

    ''' <summary>
    ''' Total unbilled amount label. It also starts at "0.00" but is hidden with display:none.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTotalUnbilledAmt() As Label
        Dim ctrl As New Label()
        lblTotalUnbilledAmt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblTotalUnbilledAmt"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("0.00"))
        Return ctrl
    End Function
End Class
End Namespace
