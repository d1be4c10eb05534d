Namespace ASP
Partial Public Class emr_investigation_aspx
    Inherits Global.EMR_Investigation

    ''' <summary>
    ''' Runs when DataBind reaches this hidden input inside a row template and copies the row's
    ''' Status field into the input's Value, so it is posted back with the form. Every other
    ''' DataBinding handler here repeats the same steps (cast sender, find the row container, look
    ''' up one field, convert to text) and differs only in the key.
    ''' </summary>
    Public Sub __DataBinding__control76(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        ' sender is the control whose DataBinding event fired; the CType throws
        ' InvalidCastException if this handler is ever attached to a control that is not an
        ' HtmlInputHidden.
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        ' BindingContainer is the nearest templated container holding the current row; the cast
        ' needs it to implement IDataItemContainer, so this input must sit inside a data-bound
        ' item template and not directly on the page.
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' DataItem is typed Object, so ("Status") is a late-bound lookup on whatever object the
        ' data source supplies per row, and an unknown key fails however that object's indexer
        ' fails. Convert.ToString gives an empty string for a null item and formats numbers by the
        ' current culture: a decimal 1.5 becomes "1.5" under en-US but "1,5" under de-DE, so code
        ' reading the posted value must parse it with the same culture.
        target.Value = System.Convert.ToString(Container.DataItem("Status"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''txtItemSlno control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control77() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the txtItemSlno hidden input; the template instantiation calls this once per data
        ' row, so each row gets its own control instance and its own handler subscription.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ' A new instance on every call keeps rows from sharing a Value; the ID set below is made
        ' unique per row by the row's naming container.
        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        ' Writes type="hidden" into the attribute collection through IAttributeAccessor, so the
        ' rendered tag carries the type explicitly alongside the control's own rendering.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "txtItemSlno"

        ' The handler is attached before the control is returned, so it is already in place when
        ' the row container later calls DataBind; until then Value stays at its default.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control77

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills txtItemSlno from the row's ItemSlno field using the same cast, container lookup and
    ''' culture conversion as the Status handler.
    ''' </summary>
    Public Sub __DataBinding__control77(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        ' Same rule as the other handlers: the control must be bound from inside an
        ' IDataItemContainer, or this cast throws.
        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' A numeric ItemSlno is written as its current-culture text; a null value yields an empty
        ' Value rather than an exception.
        target.Value = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnFutureRequest control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control78() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnFutureRequest, one instance per row, wired to its own binding handler below.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        ' Same explicit type="hidden" attribute as the other builders, so every input in the row
        ' renders alike.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnFutureRequest"

        ' Binds hdnFutureRequest to IsFutureRequest when the row is data-bound.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control78

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies IsFutureRequest as text; a Boolean column would render as "True" or "False", which is
    ''' the exact text any reader of this field must compare against.
    ''' </summary>
    Public Sub __DataBinding__control78(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The key IsFutureRequest is looked up by name on the row object, so renaming the source
        ' column requires changing this string too.
        target.Value = System.Convert.ToString(Container.DataItem("IsFutureRequest"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnReqestedDate control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control79() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnReqestedDate; the ID is kept with its spelling as written, because that ID is
        ' what the rest of the page uses to find this control.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnReqestedDate"

        ' Binds hdnReqestedDate to the RequestedDate field.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control79

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes RequestedDate into the hidden input as current-culture text.
    ''' </summary>
    Public Sub __DataBinding__control79(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' A DateTime item is converted with CurrentCulture, so day/month order and separators
        ' follow the server thread's culture at bind time; parsing it back under a different
        ' culture can swap or reject values.
        target.Value = System.Convert.ToString(Container.DataItem("RequestedDate"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnOrderDate control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control80() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnOrderDate for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnOrderDate"

        ' Binds hdnOrderDate to ORDER_DATE.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control80

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies ORDER_DATE into hdnOrderDate, with the same culture-dependent date text as the
    ''' requested-date field.
    ''' </summary>
    Public Sub __DataBinding__control80(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The key is upper case with an underscore, unlike most keys here; whether the lookup is
        ' case-sensitive depends on the row object's indexer, so the string should match the
        ' source column exactly.
        target.Value = System.Convert.ToString(Container.DataItem("ORDER_DATE"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnPrSlno control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control81() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnPrSlno for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnPrSlno"

        ' Binds hdnPrSlno to the PRSlno field.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control81

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes PRSlno into hdnPrSlno; the control ID and the data key differ in casing and are
    ''' matched only by this line.
    ''' </summary>
    Public Sub __DataBinding__control81(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("PRSlno"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnProcType control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control82() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnProcType for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnProcType"

        ' Binds hdnProcType to the field keyed "type".
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control82

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the "type" field into hdnProcType.
    ''' </summary>
    Public Sub __DataBinding__control82(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The key here is plain "type", not a name derived from the control ID, so searching for
        ' ProcType in the data source will not find the column this input reads.
        target.Value = System.Convert.ToString(Container.DataItem("type"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnReportType control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control83() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnReportType for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnReportType"

        ' Binds hdnReportType to ReportType.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control83

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes ReportType as text into the hidden input for this row.
    ''' </summary>
    Public Sub __DataBinding__control83(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("ReportType"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnApprReqRequest control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control84() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnApprReqRequest for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnApprReqRequest"

        ' Binds hdnApprReqRequest to OPC_APPReqRequest.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control84

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies OPC_APPReqRequest into hdnApprReqRequest.
    ''' </summary>
    Public Sub __DataBinding__control84(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The source key carries an OPC_ prefix that the control ID does not, so both strings must
        ' be kept in step by hand when either side is renamed.
        target.Value = System.Convert.ToString(Container.DataItem("OPC_APPReqRequest"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnFutureRequestDate control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control85() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnFutureRequestDate, which holds a derived Y/N flag rather than a copied field.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnFutureRequestDate"

        ' Binds hdnFutureRequestDate to the flag computed from FUTUREDATE below.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control85

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Sets the Y/N flag from FUTUREDATE; hdnFutureDate further down reads the same field raw, so
    ''' the two inputs in a row always come from one value.
    ''' </summary>
    Public Sub __DataBinding__control85(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' The late-bound = compares the item with Nothing: "Y" is stored when they compare equal
        ' and "N" otherwise, so a non-empty FUTUREDATE string gives "N". IIf evaluates both
        ' branches before choosing, which costs nothing here because both are constants, and
        ' Convert.ToString then passes the chosen letter through unchanged.
        target.Value = System.Convert.ToString(IIf(Container.DataItem("FUTUREDATE") = Nothing, "Y", "N"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnFutureDate control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control86() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnFutureDate for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnFutureDate"

        ' Binds hdnFutureDate to the raw FUTUREDATE field.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control86

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies FUTUREDATE as text; when the item is null the Value is empty, which is the case the
    ''' neighbouring flag marks with a different letter.
    ''' </summary>
    Public Sub __DataBinding__control86(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        ' Same key as the flag handler above; renaming FUTUREDATE means updating both handlers.
        target.Value = System.Convert.ToString(Container.DataItem("FUTUREDATE"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnExcludeCreditLmit control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control87() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnExcludeCreditLmit; the ID is used as written, while the data key below is
        ' spelled ExcludeCreditLimit.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnExcludeCreditLmit"

        ' Binds hdnExcludeCreditLmit to ExcludeCreditLimit.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control87

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes ExcludeCreditLimit into the hidden input as text.
    ''' </summary>
    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("ExcludeCreditLimit"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnPECODE control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control88() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnPECODE for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnPECODE"

        ' Binds hdnPECODE to PECODE.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control88

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies PECODE into hdnPECODE unchanged apart from the text conversion.
    ''' </summary>
    Public Sub __DataBinding__control88(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("PECODE"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnPOCODE control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control89() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnPOCODE for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnPOCODE"

        ' Binds hdnPOCODE to POCODE.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control89

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies POCODE into hdnPOCODE.
    ''' </summary>
    Public Sub __DataBinding__control89(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("POCODE"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnOUCODE control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control90() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnOUCODE for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnOUCODE"

        ' Binds hdnOUCODE to the OuCode field.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control90

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies OuCode into hdnOUCODE; the ID is upper case but the key is mixed case, so the key
    ''' string must match the data source's spelling.
    ''' </summary>
    Public Sub __DataBinding__control90(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("OuCode"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGincslno control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control91() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGincslno for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGincslno"

        ' Binds hdnGincslno to GIncSlNo.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control91

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes GIncSlNo into hdnGincslno; as with the other numeric fields, a null item becomes an
    ''' empty Value.
    ''' </summary>
    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("GIncSlNo"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGprslno control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control92() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGprslno for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGprslno"

        ' Binds hdnGprslno to GPrSlNO.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control92

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies GPrSlNO into hdnGprslno, with the key keeping its own mixed casing.
    ''' </summary>
    Public Sub __DataBinding__control92(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("GPrSlNO"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGInsSlno control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control93() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGInsSlno for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGInsSlno"

        ' Binds hdnGInsSlno to INS_SLNO.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control93

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies INS_SLNO into hdnGInsSlno; the key has no G prefix even though the control ID does.
    ''' </summary>
    Public Sub __DataBinding__control93(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("INS_SLNO"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGPRCCode control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control94() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGPRCCode for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGPRCCode"

        ' Binds hdnGPRCCode to GPrcCode.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control94

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies GPrcCode into hdnGPRCCode as text.
    ''' </summary>
    Public Sub __DataBinding__control94(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("GPrcCode"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGInstrns control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control95() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGInstrns for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGInstrns"

        ' Binds hdnGInstrns to GInstrns.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control95

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies GInstrns into hdnGInstrns; free text is stored as-is in the Value and is encoded as
    ''' an attribute only when the control renders.
    ''' </summary>
    Public Sub __DataBinding__control95(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("GInstrns"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGPecDesc control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control96() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGPecDesc for each row.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGPecDesc"

        ' Binds hdnGPecDesc to GPecDesc.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control96

        'Return control
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies GPecDesc into hdnGPecDesc, so descriptive text travels with the row on postback.
    ''' </summary>
    Public Sub __DataBinding__control96(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Container As System.Web.UI.IDataItemContainer
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)

        Container = CType(target.BindingContainer, System.Web.UI.IDataItemContainer)

        target.Value = System.Convert.ToString(Container.DataItem("GPecDesc"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''hdnGDirection control.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control97() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnGDirection for each row, in the same way as the other builders.
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden

        ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        'Initialize control
        ctrl.TemplateControl = Me
        ' Writes the same explicit type="hidden" attribute as the other builders.
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")

        'Set common properties on control
        ctrl.ID = "hdnGDirection"

        ' Subscribes the row's hdnGDirection to __DataBinding__control97 before returning it, so
        ' its Value is set when the row container is data-bound.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control97

        'Return control
        Return ctrl
    End Function

End Class
End Namespace
