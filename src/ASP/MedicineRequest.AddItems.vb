Option Strict On
Option Explicit On


Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest

    '''<summary>
    '''__BuildControl__control16 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control16(ByVal __ctrl As System.Web.UI.Control)
        ' Builds one item row of the repeater. The repeater calls it each time it creates an item,
        ' whether binding data or rebuilding rows on postback, and passes a fresh RepeaterItem as
        ' __ctrl. No AlternatingItemTemplate is assigned, so alternating rows come from here as
        ' well. The DataBoundLiteralControl built first gets its data-bound text when DataBind
        ' runs on the item, not at build time.
        Dim __ctrl17 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control17()
        ' IParserAccessor.AddParsedSubObject on a plain Control appends to its Controls
        ' collection. Each call below therefore adds the next child after the one before it.
        ' Reordering these calls reorders the rendered HTML and shifts the index of every later
        ' child.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(__ctrl17)
        Dim __ctrl18 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control18()
        __parser.AddParsedSubObject(__ctrl18)
        Dim __ctrl19 As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control19()
        __parser.AddParsedSubObject(__ctrl19)
        ' The HtmlTableCell is a server control. Its own td tags are written by the control,
        ' unlike the cells around it, whose tags come from literal text.
        Dim __ctrl20 As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control20()
        __parser.AddParsedSubObject(__ctrl20)
        ' This literal opens the right-aligned 22% cell. The Label and the whole run of hidden
        ' inputs render inside it until the literal before __ctrl45 closes it. Any control
        ' inserted between those two points lands in this cell.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <td  style=""text-align: right;width:22% !important;white-space:initial"">" & vbCrLf & "                                  " & vbCrLf & "                              " & vbCrLf & "                                 "))
        ' A Label renders as a span, so its text sits inline at the top of the cell, ahead of the
        ' hidden inputs.
        Dim __ctrl22 As System.Web.UI.WebControls.Label = Me.__BuildControl__control22()
        __parser.AddParsedSubObject(__ctrl22)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("        " & vbCrLf & "                                "))
        ' Hidden inputs render with no visible output, and their values come back with the form
        ' post. Each RepeaterItem is a naming container, so whatever IDs these builders assign can
        ' repeat in every row without clashing.
        Dim __ctrl23 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control23()
        __parser.AddParsedSubObject(__ctrl23)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl24 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control24()
        __parser.AddParsedSubObject(__ctrl24)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl25 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control25()
        __parser.AddParsedSubObject(__ctrl25)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl26 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control26()
        __parser.AddParsedSubObject(__ctrl26)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl27 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control27()
        __parser.AddParsedSubObject(__ctrl27)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl28 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control28()
        __parser.AddParsedSubObject(__ctrl28)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl29 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control29()
        __parser.AddParsedSubObject(__ctrl29)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl30 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control30()
        __parser.AddParsedSubObject(__ctrl30)
        ' The whitespace-only literals carry no behavior. Removing one still changes the child
        ' count, which moves the index of each later control in the item's Controls collection.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                " & vbCrLf & "                                "))
        Dim __ctrl31 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control31()
        __parser.AddParsedSubObject(__ctrl31)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                               " & vbCrLf & "                                "))
        Dim __ctrl32 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control32()
        __parser.AddParsedSubObject(__ctrl32)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl33 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control33()
        __parser.AddParsedSubObject(__ctrl33)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl34 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control34()
        __parser.AddParsedSubObject(__ctrl34)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl35 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control35()
        __parser.AddParsedSubObject(__ctrl35)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl36 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control36()
        __parser.AddParsedSubObject(__ctrl36)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl37 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control37()
        __parser.AddParsedSubObject(__ctrl37)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl38 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control38()
        __parser.AddParsedSubObject(__ctrl38)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                 "))
        Dim __ctrl39 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control39()
        __parser.AddParsedSubObject(__ctrl39)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                 "))
        Dim __ctrl40 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control40()
        __parser.AddParsedSubObject(__ctrl40)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl41 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control41()
        __parser.AddParsedSubObject(__ctrl41)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl42 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control42()
        __parser.AddParsedSubObject(__ctrl42)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl43 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control43()
        __parser.AddParsedSubObject(__ctrl43)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("                              " & vbCrLf & "                                "))
        Dim __ctrl44 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control44()
        __parser.AddParsedSubObject(__ctrl44)
        ' Closes the hidden-field cell and opens a narrow 3% cell. The ImageButton added next is
        ' the only server control in that cell.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>                          " & vbCrLf & "                            <td  style=""width:3% !important;white-space:initial;text-align:right;line-height:7px "">" & vbCrLf & "                                "))
        ' A click on this button bubbles to the repeater's ItemCommand. That event carries this
        ' row's RepeaterItem, which is how a handler tells which row was clicked.
        Dim __ctrl45 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control45()
        __parser.AddParsedSubObject(__ctrl45)
        ' The tddelete cell is written as plain text rather than built as a server control. Server
        ' code cannot reach it through FindControl; only the ImageButton inside it is a control
        ' object.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td id=""tddelete"" style=""width:2% !important;white-space:initial;line-height:7px"" >" & vbCrLf & "                                "))
        ' Like __ctrl45, its click bubbles to ItemCommand together with the RepeaterItem of the
        ' row it sits in.
        Dim __ctrl46 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control46()
        __parser.AddParsedSubObject(__ctrl46)
        ' Closes the row. Items render back to back, so the trailing whitespace sits between this
        ' row and the next row's output.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                   "))
    End Sub

    '''<summary>
    '''__BuildControl__control48 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control48() As System.Web.UI.HtmlControls.HtmlInputText
        ' Generic-name text box for the footer entry row. TemplateControl links it to this page as
        ' the template that created it, the same pattern used by most builders here.
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' "Mandatory" is emitted only as a CSS class. Nothing in this builder makes a value
        ' required.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_txt4 Mandatory")
        __ctrl.ID = "TxtGenericName"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 89%")
        ' With tabindex 5, this box comes after the pharmacy dropdown (4) and before the medicine
        ' name (6) in keyboard order, even though the dropdown renders later in the row.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "5")
        ' Turning autocomplete off stops the browser from offering its saved entries for this box.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")

        __BuildControl__control48 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control49 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control49() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        ' As an HtmlInputHidden, its Value is reloaded from the posted form on postback. Script in
        ' the browser can therefore write to it and server code reads the result.
        __ctrl.ID = "hidFootGenericCode"

        __BuildControl__control49 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control50 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control50() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFooterTemplate"

        __BuildControl__control50 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control51 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control51() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidbreakable"

        __BuildControl__control51 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control52 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control52() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidbreakableQty"

        __BuildControl__control52 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control53 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control53() As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        ' Same pattern as the generic-name box but with a different CSS class and width. Both are
        ' marked Mandatory only through the class attribute.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_txt5 Mandatory")
        __ctrl.ID = "TxtMedicineName"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 92%")
        ' Tabindex 6 follows the generic-name box (5) and precedes the quantity fields (7).
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "6")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")

        __BuildControl__control53 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control54 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control54() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFootMedicineCode"

        __BuildControl__control54 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control55 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control55() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidMrpTypeF"

        __BuildControl__control55 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control56 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control56() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidStripF"

        __BuildControl__control56 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control57 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control57() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidPackF"

        __BuildControl__control57 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control60 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control60() As System.Web.UI.WebControls.ListItem
        Dim __ctrl As New System.Web.UI.WebControls.ListItem

        ' Only Text is set, and ListItem.Value falls back to Text in that case. This placeholder
        ' therefore posts "--Select--" as its value when left selected.
        __ctrl.Text = "--Select--"

        __BuildControl__control60 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control59 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control59(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)

        ' Adds exactly one entry. The list holds only this placeholder when the footer is built,
        ' so real choices have to be appended to Items afterwards.
        Dim listItem1 As System.Web.UI.WebControls.ListItem = Me.__BuildControl__control60()
        __ctrl.Add(listItem1)

    End Sub

    '''<summary>
    '''__BuildControl__control58 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control58() As System.Web.UI.WebControls.DropDownList
        Dim __ctrl As New System.Web.UI.WebControls.DropDownList

        __ctrl.TemplateControl = Me
        ' ApplyStyleSheetSkin runs before ID, CssClass and TabIndex are assigned. A
        ' stylesheet-theme skin therefore supplies defaults, and the explicit values set below
        ' override them. Calling it later would let the skin overwrite those values.
        __ctrl.ApplyStyleSheetSkin(Me.Page)
        __ctrl.ID = "DdlPharmasyrpt"
        __ctrl.CssClass = "input_allocate Mandatory"
        ' Tabindex 4 is the lowest in the footer row. Its cell, however, renders with
        ' display:none, and browsers skip hidden elements when tabbing. While the cell stays
        ' hidden, focus starts at TxtGenericName (5).
        __ctrl.TabIndex = 4
        ' The width goes in as a raw style attribute and is written out alongside CssClass. Style
        ' rules from the class can therefore be overridden by this inline width.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:89%")

        ' Passes the dropdown's own Items collection, so the placeholder is added directly to the
        ' list before it is returned.
        Me.__BuildControl__control59(__ctrl.Items)

        __BuildControl__control58 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control61 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control61() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnpharmacy"

        __BuildControl__control61 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control62 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control62() As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_txt6 Mandatory")
        __ctrl.ID = "TxtQty"
        ' MaxLength 5 caps the box at five characters. If only digits get through, the largest
        ' value typed is 99999.
        __ctrl.MaxLength = 5
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "false")
        ' TxtQty and TxtLoose both use tabindex 7. Browsers order equal tab indexes by document
        ' position, so quantity is reached before the loose box that renders after it.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "7")
        ' The handler returns numOnly's result, so the keypress is cancelled whenever that
        ' function returns false. This filter acts in the browser only; the posted text reaches
        ' the server without passing through it.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 50%; text-align: right;")

        __BuildControl__control62 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control63 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control63() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFootQty"

        __BuildControl__control63 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control65 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control65() As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText

        ' Loose-quantity box with the same five-character cap and keypress filter as TxtQty. It
        ' renders inside the LooseFooter cell rather than directly in the footer.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_txt6 Mandatory")
        __ctrl.ID = "TxtLoose"
        __ctrl.MaxLength = 5
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "7")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numOnly(event);")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 58%; text-align: right;")

        __BuildControl__control65 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control66 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control66() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "Hidden2"

        __BuildControl__control66 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control64 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control64() As System.Web.UI.HtmlControls.HtmlTableCell
        ' LooseFooter is a server cell. Server code can find it by ID and act on it as a whole:
        ' setting Visible to False drops the cell, the loose box and Hidden2 from the output
        ' together.
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "white-space:initial;width:5% !important;text-align:right;")
        __ctrl.ID = "LooseFooter"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Lsclass")
        ' Children go into the cell's own Controls, so they render between the td tags that
        ' HtmlTableCell writes itself. That is why the footer adds this cell without any
        ' surrounding td literal.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl65 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control65()
        __parser.AddParsedSubObject(__ctrl65)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl66 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control66()
        __parser.AddParsedSubObject(__ctrl66)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))

        __BuildControl__control64 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control67 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control67() As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_txt6 Mandatory")
        __ctrl.ID = "TxtAmount"
        ' The box starts at "0.00" and is disabled. Browsers leave disabled fields out of the form
        ' post, so a value written into it by script is not read back on postback.
        __ctrl.Value = "0.00"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 80%; text-align: right;")
        __ctrl.Disabled = True

        __BuildControl__control67 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control68 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control68() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "HidUnitAmount"

        __BuildControl__control68 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control69 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control69() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFootTotalAmount"

        __BuildControl__control69 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control70 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control70() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidFootItemSlno"

        __BuildControl__control70 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control71 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control71() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me.Page)
        ' The relative "../Img/OK.png" path is resolved against the folder of the control's
        ' template source. The TemplateControl assignment above makes that source this page.
        __ctrl.ImageUrl = "../Img/OK.png"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:0px")
        ' A click posts back, and the CommandName "AddRow" bubbles from the footer item up to the
        ' repeater's ItemCommand event. A handler tells this button apart from the others by that
        ' name.
        __ctrl.CommandName = "AddRow"
        ' Tabindex 8 places the add button after both quantity boxes (7).
        __ctrl.TabIndex = 8
        __ctrl.CssClass = "NewButton"
        __ctrl.ID = "imgAdd"
        __ctrl.ToolTip = "Add Item"

        __BuildControl__control71 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control72 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control72() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me.Page)
        __ctrl.ImageUrl = "../Img/Clear.png"
        ' Unlike imgAdd, this style sets a pointer cursor and a 7px line height to match the
        ' narrow 2% cell it is placed in.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px; cursor: pointer;margin-top:0px;line-height:7px")
        ' "ClearItem" takes the same bubbling route as "AddRow". One ItemCommand handler receives
        ' both, separated only by CommandName.
        __ctrl.CommandName = "ClearItem"
        __ctrl.CssClass = "NewButton"
        __ctrl.ID = "imgclear"
        __ctrl.ToolTip = "Clear Item"
        ' It shares tabindex 8 with imgAdd. Document order puts add before clear when tabbing.
        __ctrl.TabIndex = 8

        __BuildControl__control72 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control73 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control73() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlTableCell("td")

        __ctrl.TemplateControl = Me
        __ctrl.ID = "tdtotal"
        ' Red, bold, right-aligned styling is fixed inline here. Because the cell is a server
        ' control, its contents can be replaced from code without touching this style.
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-size: 12px; font-weight: bold; text-align: right;color:Red;white-space:initial;width:22% !important")
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The cell's only content is "0.00" wrapped in whitespace. Setting InnerText or InnerHtml
        ' on the cell clears this literal and puts the new content in its place.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                0.00" & vbCrLf & "                            "))

        __BuildControl__control73 = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control47 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control47(ByVal __ctrl As System.Web.UI.Control)
        ' Builds the footer row, the line where a new item's details are entered before the add
        ' button is pressed. The repeater instantiates it once, after the item rows. None of these
        ' controls is stored in a page field, so page code reaches them through FindControl on the
        ' footer item.
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' CreateResourceBasedLiteralControl emits a block of static markup read from the page's
        ' string resource by offset and length, here 304 starting at 3307; the final True marks
        ' the block as ASCII only. The blocks used in this class sit end to end: 3307 + 304 =
        ' 3611, 3611 + 1027 = 4638, and 4638 + 319 = 4957, where the block in
        ' __BuildControl__control74 starts.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3307, 304, True))
        Dim __ctrl48 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control48()
        __parser.AddParsedSubObject(__ctrl48)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl49 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control49()
        __parser.AddParsedSubObject(__ctrl49)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl50 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control50()
        __parser.AddParsedSubObject(__ctrl50)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                 "))
        Dim __ctrl51 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control51()
        __parser.AddParsedSubObject(__ctrl51)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl52 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control52()
        __parser.AddParsedSubObject(__ctrl52)
        ' Closes the generic-name cell, so the four hidden inputs above render in it next to
        ' TxtGenericName. The 23% cell that follows holds the medicine name and its hidden inputs.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""white-space:initial;width:23% !important"">" & vbCrLf & "                                "))
        Dim __ctrl53 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control53()
        __parser.AddParsedSubObject(__ctrl53)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl54 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control54()
        __parser.AddParsedSubObject(__ctrl54)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                "))
        Dim __ctrl55 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control55()
        __parser.AddParsedSubObject(__ctrl55)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl56 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control56()
        __parser.AddParsedSubObject(__ctrl56)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                  "))
        Dim __ctrl57 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control57()
        __parser.AddParsedSubObject(__ctrl57)
        ' The pharmacy dropdown's cell is plain markup with display:none. The dropdown is still
        ' rendered and its selection still posts, but it stays invisible until something changes
        ' that style.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                            </td>" & vbCrLf & "                             <td  class=""pmr"" style=""display:none;width:15% !important;white-space:initial"">" & vbCrLf & "                                   "))
        Dim __ctrl58 As System.Web.UI.WebControls.DropDownList = Me.__BuildControl__control58()
        __parser.AddParsedSubObject(__ctrl58)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                 "))
        Dim __ctrl61 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control61()
        __parser.AddParsedSubObject(__ctrl61)
        ' Closes the pharmacy cell and opens the right-aligned 8% cell that holds TxtQty and
        ' hidFootQty.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td  style=""text-align: right;white-space:initial;width:8% !important"">" & vbCrLf & "                                "))
        Dim __ctrl62 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control62()
        __parser.AddParsedSubObject(__ctrl62)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl63 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control63()
        __parser.AddParsedSubObject(__ctrl63)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            "))
        ' The LooseFooter cell is added as one control. Its builder has already filled it with
        ' TxtLoose and Hidden2, so no td literal surrounds it here.
        Dim __ctrl64 As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control64()
        __parser.AddParsedSubObject(__ctrl64)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <td  style=""text-align: right;white-space:initial;width:22% !important"">" & vbCrLf & "                                "))
        Dim __ctrl67 As System.Web.UI.HtmlControls.HtmlInputText = Me.__BuildControl__control67()
        __parser.AddParsedSubObject(__ctrl67)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl68 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control68()
        __parser.AddParsedSubObject(__ctrl68)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl69 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control69()
        __parser.AddParsedSubObject(__ctrl69)
        ' Closes the amount cell, which keeps HidUnitAmount and hidFootTotalAmount beside the
        ' disabled TxtAmount. It then opens the 3% cell for the add button.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                           " & vbCrLf & "                            <td style=""white-space:initial;text-align:right;line-height:7px;width:3% !important"" >" & vbCrLf & "                                "))
        ' hidFootItemSlno renders in the same cell as imgAdd, just before the button.
        Dim __ctrl70 As System.Web.UI.HtmlControls.HtmlInputHidden = Me.__BuildControl__control70()
        __parser.AddParsedSubObject(__ctrl70)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
        Dim __ctrl71 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control71()
        __parser.AddParsedSubObject(__ctrl71)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""white-space:initial;line-height:7px;width:2% !important"" >" & vbCrLf & "                                "))
        Dim __ctrl72 As System.Web.UI.WebControls.ImageButton = Me.__BuildControl__control72()
        __parser.AddParsedSubObject(__ctrl72)
        ' This block of 1027, starting at 3611, comes right after the clear button and comes
        ' before the tdtotal cell in the output.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3611, 1027, True))
        Dim __ctrl73 As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control73()
        __parser.AddParsedSubObject(__ctrl73)
        ' This block of 319, starting at 4638, is the last output of the footer, after tdtotal.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4638, 319, True))
    End Sub

    '''<summary>
    '''__BuildControlRptAddItems builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlRptAddItems() As System.Web.UI.WebControls.Repeater
        Dim __ctrl As New System.Web.UI.WebControls.Repeater

        ' The repeater is stored in the RptAddItems field before anything else, which gives page
        ' code a reference to it. The templates assigned next are only delegates; their builders
        ' run later, when the repeater creates its header, items and footer.
        Me.RptAddItems = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control14)
        ' Each CompiledTemplateBuilder wraps a builder method, and InstantiateIn calls that method
        ' with a new container. __BuildControl__control16 therefore runs once per item and
        ' __BuildControl__control47 once for the footer, each time producing fresh control
        ' instances.
        __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control16)
        __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(AddressOf Me.__BuildControl__control47)
        ' The ID is set after the templates. Templates are not instantiated until items are
        ' created, so this order does not affect them.
        __ctrl.ID = "RptAddItems"

        __BuildControlRptAddItems = __ctrl
    End Function

    '''<summary>
    '''__BuildControl__control74 builder method.
    '''</summary>
    '''<remarks>
    '''Do not modify the contents of this method. This is a versioning issue.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control74(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' Adds one block of 2439, starting at 4957 directly after the footer's last block, as the
        ' only child of the container passed in.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4957, 2439, True))
    End Sub

End Class
End Namespace
