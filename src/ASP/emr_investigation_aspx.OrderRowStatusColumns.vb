' Builds the contents of two template columns and one data-bound literal, and copies fields of
' each bound row into hidden inputs. Each hidden input has a builder and a handler. The builder
' creates the input, fixes its ID and hooks the handler to DataBinding. The handler later reads
' one named field from the row's data item and stores it as text in the input's value. The first
' column's template method calls an image builder and forty hidden-input builders in a fixed
' order, with whitespace literals between them, and the column builder wraps that method as the
' item template. The second column holds only a floated image.
Namespace ASP
    Partial Public Class emr_investigation_aspx
        Inherits Global.EMR_Investigation

        ''' <summary>
        ''' Runs when the row's controls are data-bound. The sender is the hidden input itself, and
        ''' its BindingContainer is the row, whose DataItem is indexed by the field name GDirection.
        ''' The index is applied late-bound to an Object, so a name the item lacks fails only when
        ''' the row binds, not when the page is compiled.
        ''' </summary>
        Public Sub __DataBinding__control97(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            ' The cast throws InvalidCastException if the input sits in a container that does not
            ' implement IDataItemContainer. This handler therefore works only when the template is
            ' instantiated by a data-bound control's row.
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' Convert.ToString turns Nothing and DBNull into an empty string, so a missing value
            ' renders as an empty value instead of failing. Non-string values are formatted with
            ' the current thread culture, not the invariant culture.
            target.Value = System.Convert.ToString(Container.DataItem("GDirection"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Creates the hidden input for GClinicalInfo. DebuggerNonUserCode makes the debugger step
        ''' over this builder and the others like it. The ID is a fixed string, so every row built
        ''' from the template gets an input with the same ID, and lookups must search within one
        ''' row's container.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control98() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ' Setting TemplateControl to this page makes path resolution and template-relative
            ' lookups on the input behave as they would for a control declared on the page.
            ctrl.TemplateControl = Me
            ' HtmlInputHidden already renders as a hidden input. Setting the attribute through
            ' IAttributeAccessor puts an explicit type entry into the control's Attributes
            ' collection.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnGClinicalInfo"
            ' Attaching the handler does not fill the value. The value stays empty until DataBind
            ' reaches this input through its row.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control98
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies GClinicalInfo from the row into the input. The result is rendered as the input's
        ''' value attribute, so client script can read it and it is posted back with the form.
        ''' </summary>
        Public Sub __DataBinding__control98(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' The field name must match a column of the bound data exactly as written, because it
            ' is passed through as a string key.
            target.Value = System.Convert.ToString(Container.DataItem("GClinicalInfo"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDPoSlno. Its handler reads PO_SLNO, so the control ID and the field name
        ''' differ and must be kept in step by hand when either is renamed.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control99() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDPoSlno"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control99
            Return ctrl
        End Function

        Public Sub __DataBinding__control99(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' PO_SLNO is converted with the current culture like every other field here. A whole
            ' number such as 3 becomes "3" under any culture.
            target.Value = System.Convert.ToString(Container.DataItem("PO_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDToothNo, whose handler below fills it from the ToothNo field of the row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control100() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDToothNo"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control100
            Return ctrl
        End Function

        Public Sub __DataBinding__control100(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' ToothNo is read by name from the row's data item. Nothing is validated here, so
            ' whatever the field holds, including an empty string for DBNull, becomes the input's
            ' value.
            target.Value = System.Convert.ToString(Container.DataItem("ToothNo"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDToothSlNo. Its handler reads ToothSlno, whose letter case differs from the
        ''' ID's, so searches for one name will not find the other.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control101() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDToothSlNo"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control101
            Return ctrl
        End Function

        Public Sub __DataBinding__control101(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' The lookup uses the spelling ToothSlno. Whether case matters depends on the data
            ' item's indexer, not on this code.
            target.Value = System.Convert.ToString(Container.DataItem("ToothSlno"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDSurface, filled from the Surface field when the row binds.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control102() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDSurface"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control102
            Return ctrl
        End Function

        Public Sub __DataBinding__control102(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            target.Value = System.Convert.ToString(Container.DataItem("Surface"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDCoords. Its handler reads the DETCOORDS field, a name that shares no spelling
        ''' with the ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control103() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDCoords"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control103
            Return ctrl
        End Function

        Public Sub __DataBinding__control103(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' Whatever text DETCOORDS holds is stored unchanged in the value attribute. Only the
            ' ASP.NET attribute encoding on output applies to it.
            target.Value = System.Convert.ToString(Container.DataItem("DETCOORDS"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnDPocPdCode, filled from the DPocPdCode field of the row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control104() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDPocPdCode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control104
            Return ctrl
        End Function

        Public Sub __DataBinding__control104(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            target.Value = System.Convert.ToString(Container.DataItem("DPocPdCode"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnSelectedTaxAmount. Its handler reads taxAmount, so the numeric value reaches
        ''' the page as culture-formatted text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control105() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelectedTaxAmount"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control105
            Return ctrl
        End Function

        Public Sub __DataBinding__control105(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' Suppose taxAmount holds the Decimal 12.5. The input then gets "12.5" under a culture
            ' with a dot decimal separator but "12,5" under one with a comma. Anything that parses
            ' this value must use the same culture the server used.
            target.Value = System.Convert.ToString(Container.DataItem("taxAmount"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnSelectedTaxPer, whose handler below copies TaxPer into it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control106() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelectedTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control106
            Return ctrl
        End Function

        Public Sub __DataBinding__control106(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' TaxPer goes through the same culture-dependent conversion as taxAmount. A percentage
            ' of 18.25 renders as "18,25" under a comma-decimal culture.
            target.Value = System.Convert.ToString(Container.DataItem("TaxPer"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnSelectedCessPer, filled from CessPer in the same way as the two tax inputs
        ''' before it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control107() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelectedCessPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control107
            Return ctrl
        End Function

        Public Sub __DataBinding__control107(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' A DBNull CessPer becomes an empty string, not "0". Code that reads this input must
            ' treat empty as "no value" rather than expecting a number.
            target.Value = System.Convert.ToString(Container.DataItem("CessPer"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnChecklist. Its handler reads the pgc_OrderChecklist field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control108() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChecklist"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control108
            Return ctrl
        End Function

        Public Sub __DataBinding__control108(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' The whole field is stored as one string. Any structure inside it is carried through
            ' untouched for whatever reads the input later.
            target.Value = System.Convert.ToString(Container.DataItem("pgc_OrderChecklist"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnChecklistmandat. Its handler reads pgc_checklistmandat, whose casing differs
        ''' from the ID's.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control109() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChecklistmandat"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control109
            Return ctrl
        End Function

        Public Sub __DataBinding__control109(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            target.Value = System.Convert.ToString(Container.DataItem("pgc_checklistmandat"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdntestGroup. This is the last hidden input that the first column's template adds
        ''' to each row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control110() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdntestGroup"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control110
            Return ctrl
        End Function

        Public Sub __DataBinding__control110(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As System.Web.UI.IDataItemContainer
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
            target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)
            ' testGroup is read by name and stored as culture-formatted text like the other
            ' fields. An empty string stands for both Nothing and DBNull.
            target.Value = System.Convert.ToString(Container.DataItem("testGroup"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Fills one row's cell for the first template column, working on the container the
        ''' template instantiation passes in. It adds a whitespace literal, the image from
        ''' control70, and then the hidden inputs from control71 through control110, forty in all,
        ''' each followed by a literal. Children are added through IParserAccessor in exactly this
        ''' order, so their index in the container's Controls collection and their order in the
        ''' rendered HTML follow it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control69(ByVal __ctrl As System.Web.UI.Control)
            ' AddParsedSubObject on the container adds each child to its Controls collection in
            ' the order of the calls.
            Dim ctrl As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

            ' The literals hold only line breaks and indentation. They render as whitespace
            ' between the tags and carry no data.
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl2 As System.Web.UI.HtmlControls.HtmlImage
            ' The image is added first, so it renders before every hidden input in the cell.
            ctrl2 = Me.__BuildControl__control70()
            ctrl.AddParsedSubObject(ctrl2)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl3 = Me.__BuildControl__control71()
            ctrl.AddParsedSubObject(ctrl3)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl4 = Me.__BuildControl__control72()
            ctrl.AddParsedSubObject(ctrl4)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl5 = Me.__BuildControl__control73()
            ctrl.AddParsedSubObject(ctrl5)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl6 = Me.__BuildControl__control74()
            ctrl.AddParsedSubObject(ctrl6)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl7 = Me.__BuildControl__control75()
            ctrl.AddParsedSubObject(ctrl7)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl8 = Me.__BuildControl__control76()
            ctrl.AddParsedSubObject(ctrl8)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl9 = Me.__BuildControl__control77()
            ctrl.AddParsedSubObject(ctrl9)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl10 = Me.__BuildControl__control78()
            ctrl.AddParsedSubObject(ctrl10)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl11 = Me.__BuildControl__control79()
            ctrl.AddParsedSubObject(ctrl11)
            ' The extra spaces in this literal change only the rendered indentation, not the
            ' structure.
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                      "))

            Dim ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl12 = Me.__BuildControl__control80()
            ctrl.AddParsedSubObject(ctrl12)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl13 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl13 = Me.__BuildControl__control81()
            ctrl.AddParsedSubObject(ctrl13)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl14 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl14 = Me.__BuildControl__control82()
            ctrl.AddParsedSubObject(ctrl14)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl15 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl15 = Me.__BuildControl__control83()
            ctrl.AddParsedSubObject(ctrl15)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl16 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl16 = Me.__BuildControl__control84()
            ctrl.AddParsedSubObject(ctrl16)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl17 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl17 = Me.__BuildControl__control85()
            ctrl.AddParsedSubObject(ctrl17)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl18 = Me.__BuildControl__control86()
            ctrl.AddParsedSubObject(ctrl18)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                     "))

            Dim ctrl19 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl19 = Me.__BuildControl__control87()
            ctrl.AddParsedSubObject(ctrl19)
            ' This literal holds two line breaks, which adds a blank line to the output before the
            ' next input. It has no effect on behaviour.
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                    "))

            Dim ctrl20 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl20 = Me.__BuildControl__control88()
            ctrl.AddParsedSubObject(ctrl20)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl21 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl21 = Me.__BuildControl__control89()
            ctrl.AddParsedSubObject(ctrl21)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl22 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl22 = Me.__BuildControl__control90()
            ctrl.AddParsedSubObject(ctrl22)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl23 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl23 = Me.__BuildControl__control91()
            ctrl.AddParsedSubObject(ctrl23)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl24 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl24 = Me.__BuildControl__control92()
            ctrl.AddParsedSubObject(ctrl24)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl25 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl25 = Me.__BuildControl__control93()
            ctrl.AddParsedSubObject(ctrl25)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl26 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl26 = Me.__BuildControl__control94()
            ctrl.AddParsedSubObject(ctrl26)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl27 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl27 = Me.__BuildControl__control95()
            ctrl.AddParsedSubObject(ctrl27)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl28 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl28 = Me.__BuildControl__control96()
            ctrl.AddParsedSubObject(ctrl28)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl29 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl29 = Me.__BuildControl__control97()
            ctrl.AddParsedSubObject(ctrl29)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl30 As System.Web.UI.HtmlControls.HtmlInputHidden
            ' The inputs from here through control110 are built by the builders shown above. Each
            ' is bound to one field of the row.
            ctrl30 = Me.__BuildControl__control98()
            ctrl.AddParsedSubObject(ctrl30)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                                    "))

            Dim ctrl31 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl31 = Me.__BuildControl__control99()
            ctrl.AddParsedSubObject(ctrl31)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl32 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl32 = Me.__BuildControl__control100()
            ctrl.AddParsedSubObject(ctrl32)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl33 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl33 = Me.__BuildControl__control101()
            ctrl.AddParsedSubObject(ctrl33)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl34 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl34 = Me.__BuildControl__control102()
            ctrl.AddParsedSubObject(ctrl34)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl35 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl35 = Me.__BuildControl__control103()
            ctrl.AddParsedSubObject(ctrl35)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl36 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl36 = Me.__BuildControl__control104()
            ctrl.AddParsedSubObject(ctrl36)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl37 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl37 = Me.__BuildControl__control105()
            ctrl.AddParsedSubObject(ctrl37)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl38 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl38 = Me.__BuildControl__control106()
            ctrl.AddParsedSubObject(ctrl38)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl39 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl39 = Me.__BuildControl__control107()
            ctrl.AddParsedSubObject(ctrl39)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl40 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl40 = Me.__BuildControl__control108()
            ctrl.AddParsedSubObject(ctrl40)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl41 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl41 = Me.__BuildControl__control109()
            ctrl.AddParsedSubObject(ctrl41)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))

            Dim ctrl42 As System.Web.UI.HtmlControls.HtmlInputHidden
            ctrl42 = Me.__BuildControl__control110()
            ctrl.AddParsedSubObject(ctrl42)
            ' This closing literal's shorter indentation is the last child of the cell. It renders
            ' after hdntestGroup.
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                             "))

        End Sub

        ''' <summary>
        ''' Defines the first template column. Its item template is control69, so the data-bound
        ''' control runs that method once for each row it creates.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control68() As System.Web.UI.WebControls.TemplateField
            Dim ctrl As New System.Web.UI.WebControls.TemplateField

            ' Passing Nothing as the second argument means the column has no extraction method.
            ' Two-way binding therefore gets no values back from this column, and the hidden
            ' inputs are filled one way by their DataBinding handlers only.
            ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control69), Nothing)
            ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
            ' The empty header text leaves the header cell blank. The left alignment set above
            ' applies only to that header cell.
            ctrl.HeaderText = ""
            ' Each item cell is set to 150 pixels. The value is written as the Double literal
            ' 150.0R because Unit's constructor takes a Double with a UnitType.
            ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl

        End Function

        ''' <summary>
        ''' Builds the imgApproval image for the second column. Only the ID and an inline float
        ''' style are set here. No src or DataBinding handler is attached, so this builder puts no
        ''' row data into the image.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control113() As System.Web.UI.HtmlControls.HtmlImage
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlImage
            ctrl.TemplateControl = Me

            ctrl.ID = "imgApproval"
            ' The inline float: left lets the whitespace that follows flow beside the image inside
            ' its cell.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left")
            Return ctrl
        End Function

        ''' <summary>
        ''' Template method for the second column. It adds the imgApproval image between two
        ''' whitespace literals, so each row's cell holds that image as its only control with an ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control112(ByVal __ctrl As System.Web.UI.Control)
            Dim ctrl As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)

            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
            Dim ctrl2 As System.Web.UI.HtmlControls.HtmlImage
            ctrl2 = Me.__BuildControl__control113()
            ctrl.AddParsedSubObject(ctrl2)
            ctrl.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))

        End Sub

        ''' <summary>
        ''' Second template column, set up like control68 but with control112 as its per-row
        ''' template. It has the same blank header, left header alignment and 150-pixel item width.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control111() As System.Web.UI.WebControls.TemplateField
            Dim ctrl As New System.Web.UI.WebControls.TemplateField

            ' No extraction method is given here either, so this column contributes nothing to
            ' two-way binding.
            ctrl.ItemTemplate = New System.Web.UI.CompiledBindableTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control112), Nothing)
            ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left
            ctrl.HeaderText = ""
            ctrl.ItemStyle.Width = New System.Web.UI.WebControls.Unit(150.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return ctrl

        End Function

        ''' <summary>
        ''' Builds a literal that interleaves fixed text with data-bound text when it renders.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control117() As System.Web.UI.DataBoundLiteralControl
            ' The arguments reserve one static string slot and one data-bound slot. At render time
            ' the control writes them alternately, static text first.
            Dim ctrl As New System.Web.UI.DataBoundLiteralControl(1, 1)
            ' Slot 0 holds only a line break and indentation. The bound slot is not set here and
            ' renders empty until SetDataBoundString is called for index 0.
            ctrl.SetStaticString(0, vbCrLf & "                                                        ")
            ' The handler is attached before the control is returned, so it is in place before any
            ' DataBind reaches this literal.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control117
            Return ctrl
        End Function

    End Class
End Namespace
