Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest

    ''' <summary>
    ''' Creates the pharmacy drop-down and stores it in the page's DdlPharmasy field, so other page
    ''' code works with this same instance. __BuildControl__control7 fills its Items before the list
    ''' is returned to its caller.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDdlPharmasy() As DropDownList
        Dim ctrl As New DropDownList()
        DdlPharmasy = ctrl
        ctrl.TemplateControl = Me
        ' The theme skin is applied before CssClass, TabIndex and style are set, so these explicit
        ' values override any the skin gives for the same properties.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DdlPharmasy"
        ctrl.CssClass = "input_allocate Mandatory"
        ctrl.TabIndex = 4S
        ' The width is a percentage of the containing element, so the list grows and shrinks with
        ' its container.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:67%")
        __BuildControl__control7(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the payment-mode caption div. Its only child is a literal holding a line break,
    ''' indentation and the caption text, all rendered exactly as written.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControldivpaymentmodetxt() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divpaymentmodetxt = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt1")
        ctrl.ID = "divpaymentmodetxt"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        Payment Mode"))
        Return ctrl
    End Function

    ''' <summary>
    ''' A hidden input's value travels with each form post. A value written here on the server or in
    ''' the browser comes back in hdnPaymentMode.Value on postback.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnPaymentMode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnPaymentMode = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnPaymentMode"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    ''' <summary>
    ''' Uses the same pattern as hdnPaymentMode: the page field is assigned first, and the value
    ''' posts back under the ID hdnBlockIPCredit.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnBlockIPCredit() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnBlockIPCredit = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hdnBlockIPCredit"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    ''' <summary>
    ''' SelectedValue returns "C" when Cash is chosen, while the user sees only the Text.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As ListItem
        Dim item As New ListItem()
        item.Value = "C"
        item.Text = "Cash"
        Return item
    End Function

    ''' <summary>
    ''' SelectedValue returns "I" when In-Patient is chosen.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control11() As ListItem
        Dim item As New ListItem()
        item.Value = "I"
        item.Text = "In-Patient"
        Return item
    End Function

    ''' <summary>
    ''' Cash is added before In-Patient. With no explicit selection, a DropDownList treats its first
    ''' item as selected, so Cash is the default until something else is picked.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As ListItemCollection)
        Dim cashItem As ListItem = __BuildControl__control10()
        __ctrl.Add(cashItem)
        Dim inPatientItem As ListItem = __BuildControl__control11()
        __ctrl.Add(inPatientItem)
    End Sub

    ''' <summary>
    ''' Builds the payment-mode list with its two fixed items. __BuildControldivpaymentmodeval calls
    ''' it and nests the list inside the value div.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDdlpaymentmode() As DropDownList
        Dim ctrl As New DropDownList()
        Ddlpaymentmode = ctrl
        ' The skin is applied before the explicit settings below, so those settings win over the
        ' skin's values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Ddlpaymentmode"
        ctrl.CssClass = "input_allocate"
        ctrl.TabIndex = 4S
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:71.9%;margin-left:-2px")
        __BuildControl__control9(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the value div and adds its children in render order: leading whitespace, then the
    ''' payment-mode list, then closing indentation.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControldivpaymentmodeval() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divpaymentmodeval = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;width:93%")
        ctrl.ID = "divpaymentmodeval"
        Dim paymentModeList As DropDownList
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                        "))
        paymentModeList = __BuildControlDdlpaymentmode()
        parser.AddParsedSubObject(paymentModeList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the remarks text area, whose ID and Name are both "txtremarks". The 3000-character
    ''' limit is emitted as an HTML attribute for the browser to apply; nothing in this method trims
    ''' or checks the text.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtremarks() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtremarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "txtremarks"
        ctrl.ID = "txtremarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "3000")
        ' "resize: none" keeps the box at its fixed 42px height, so the user cannot drag it
        ' larger.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "resize: none; width: 97%; height: 42px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' This placeholder entry has only Text. Because Value is never set, ListItem.Value falls back
    ''' to the Text, so SelectedValue reads "--Select--" while this entry is chosen.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As ListItem
        Dim item As New ListItem()
        item.Text = "--Select--"
        Return item
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As ListItemCollection)
        Dim selectItem As ListItem = __BuildControl__control13()
        __ctrl.Add(selectItem)
    End Sub

    ''' <summary>
    ''' Creates DdlCommnMed with the placeholder as its only item. The skin is applied before the ID
    ''' and items are set.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDdlCommnMed() As DropDownList
        Dim ctrl As New DropDownList()
        DdlCommnMed = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DdlCommnMed"
        __BuildControl__control12(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnChanged and the hidden inputs after it share one pattern: assign the page field, then set
    ''' the ID. Their values post back under those IDs and can be read through the matching fields.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnChanged() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnChanged = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnChanged"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds its value across postbacks under the ID hdnMode.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnMode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds its value across postbacks under the ID HidPrevReqNo.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlHidPrevReqNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        HidPrevReqNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidPrevReqNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds its value across postbacks under the ID hdnErx.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnErx() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnErx = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnErx"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds its value across postbacks under the ID hdnBilled.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnBilled() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnBilled = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnBilled"
        Return ctrl
    End Function

    ''' <summary>
    ''' Holds its value across postbacks under the ID hdnedit.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnedit() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnedit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnedit"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the "Loose" header cell as a th element. Its Lsclass class matches the LooseItem cell
    ''' built for each row, so one class selector reaches the header and every row's Loose cell
    ''' together.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As HtmlTableCell
        Dim cell As New HtmlTableCell("th")
        cell.TemplateControl = Me
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align:right; width:5% !important;white-space:initial")
        cell.ID = "LooseHeader"
        CType(cell, IAttributeAccessor).SetAttribute("class", "Lsclass")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    Loose" & vbCrLf & "                                "))
        Return cell
    End Function

    ''' <summary>
    ''' Fills a header container in order: a literal read from the page's string resource, then the
    ''' Loose header cell, then a second resource literal. Each call passes an offset and a length
    ''' into that resource, and True marks the text as ASCII-only.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As Control)
        Dim looseHeader As HtmlTableCell
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1407, 1205, True))
        looseHeader = __BuildControl__control15()
        parser.AddParsedSubObject(looseHeader)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2612, 695, True))
    End Sub

    ''' <summary>
    ''' Builds the opening markup of each repeater row. Two static strings and one bound slot render
    ''' as static 0, bound 0, static 1: the row and first cell open, the row number goes inside,
    ''' then whitespace follows.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                        <tr class=""TableData""  style=""width: 100%;"" id=""rowexist"">                           " & vbCrLf & "                            <td style=""width:2% !important;white-space:initial;"">" & vbCrLf & "                                 ")
        literal.SetStaticString(1, vbCrLf & "                               ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control17
        Return literal
    End Function

    ''' <summary>
    ''' Runs on DataBinding for each row. BindingContainer must be a RepeaterItem, so this only
    ''' works inside a Repeater item template. ItemIndex is zero-based, so the first row shows "1"
    ''' and the tenth shows "10".
    ''' </summary>
    Public Sub __DataBind__control17(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the hidden input hdlslno. Each RepeaterItem is a naming container, so this ID is
    ''' unique per row, and FindControl on an item returns that row's input.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdlslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control18
        Return ctrl
    End Function

    ''' <summary>
    ''' Copies the row's Slno column into the hidden value. Convert.ToString turns DBNull or Nothing
    ''' into an empty string instead of throwing.
    ''' </summary>
    Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the middle of each row: five static strings alternate with four bound slots. The
    ''' markup closes the serial cell, then renders the Generic cell, the Medicine cell, a hidden
    ''' pharmacy cell and a right-aligned quantity cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(5, 4)
        literal.TemplateControl = Me
        literal.SetStaticString(0, "                                " & vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width:20% !important;white-space:initial"">" & vbCrLf & "                                ")
        literal.SetStaticString(1, vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width:23% !important;white-space:initial"">" & vbCrLf & "                                ")
        ' The pmr cell is rendered with display:none, so the pharmacy name is present in the
        ' markup but not visible until that style changes.
        literal.SetStaticString(2, vbCrLf & "                            </td>" & vbCrLf & "                             <td class=""pmr"" style=""display:none;width:15% !important;white-space:initial"">" & vbCrLf & "                                  ")
        literal.SetStaticString(3, vbCrLf & "                            </td>" & vbCrLf & "                            <td  style=""text-align:right;width:8% !important;white-space:initial"">" & vbCrLf & "                                ")
        literal.SetStaticString(4, " " & vbCrLf & "                            </td>" & vbCrLf & "                             ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control19
        Return literal
    End Function

    ''' <summary>
    ''' Fills the four slots in the same order as the cells: Generic, Medicine, PharmacyName, Qty. A
    ''' row lacking any of these columns fails when it binds; a DBNull value renders as an empty
    ''' cell.
    ''' </summary>
    Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Generic"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(container.DataItem("Medicine"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(container.DataItem("PharmacyName"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(3, Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Supplies the LooseItem cell's content: static whitespace, the bound Loose value, then
    ''' trailing whitespace.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(2, 1)
        literal.SetStaticString(0, vbCrLf & "                                ")
        literal.SetStaticString(1, " " & vbCrLf & "                            ")
        AddHandler literal.DataBinding, AddressOf Me.__DataBind__control21
        Return literal
    End Function

    ''' <summary>
    ''' Reads the row's Loose column. It has the same RepeaterItem requirement and DBNull-to-empty
    ''' behaviour as the other row bindings.
    ''' </summary>
    Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Loose"), CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row Loose cell with ID LooseItem and the Lsclass class shared with the header
    ''' cell. Its only child is the bound literal from __BuildControl__control21.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        cell.TemplateControl = Me
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align:right;width:5% !important;white-space:initial")
        cell.ID = "LooseItem"
        CType(cell, IAttributeAccessor).SetAttribute("class", "Lsclass")
        Dim looseLiteral As DataBoundLiteralControl = __BuildControl__control21()
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(looseLiteral)
        Return cell
    End Function

    ''' <summary>
    ''' Builds the per-row lblAmount label. The skin is applied here, but the Text is set only when
    ''' the row binds.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As Label
        Dim ctrl As New Label()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblAmount"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control22
        Return ctrl
    End Function

    ''' <summary>
    ''' DBNull in Amount is replaced by 0 before CDbl, which would otherwise throw. FormatNumber
    ''' uses ADecimal as the number of digits after the point, and TriState.False turns off digit
    ''' grouping. With ADecimal 2, 1234.5 renders "1234.50" and DBNull renders "0.00".
    ''' </summary>
    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As Label = CType(sender, Label)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Text = Convert.ToString(FormatNumber(CDbl(If(IsDBNull(container.DataItem("Amount")), 0, container.DataItem("Amount"))), ADecimal, TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Keeps a hidden copy of the row's Generic value under ID hidGenericName, so the name posts
    ''' back with the form even though the visible cell is plain text.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidGenericName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control23
        Return ctrl
    End Function

    ''' <summary>
    ''' The Generic column feeds both the visible cell and this hidden input.
    ''' </summary>
    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("Generic"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' hidGenericCode carries the row's GenericCode, which has no visible cell in the row markup.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidGenericCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return ctrl
    End Function

    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("GenericCode"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' hidMedicineName mirrors the value shown in the visible Medicine cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMedicineName"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        Return ctrl
    End Function

    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("Medicine"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' hidMedicineCode carries MedicineCode, as hidGenericCode does for the generic.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control26() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMedicineCode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return ctrl
    End Function

    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("MedicineCode"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' hidphname mirrors PharmacyName, which is otherwise shown only in the hidden pmr cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control27() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidphname"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return ctrl
    End Function

    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As EventArgs)
        Dim container As RepeaterItem
        Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(ctrl.BindingContainer, RepeaterItem)
        ctrl.Value = Convert.ToString(container.DataItem("PharmacyName"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the hidphcode hidden input for each row; its value is filled by
    ''' __DataBinding__control28 when the row binds.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control28() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidphcode"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control28
        Return ctrl
    End Function
End Class
End Namespace
