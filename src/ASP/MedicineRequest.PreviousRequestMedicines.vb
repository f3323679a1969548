Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest

    ''' <summary>
    ''' Builds the Repeater that renders a table of medicine rows and fills each row from its data
    ''' item when the page binds data. Each item template adds one literal holding the visible
    ''' cells, a pre-checked selection box and a run of hidden inputs, and attaches DataBinding
    ''' handlers that read named columns from the RepeaterItem's DataItem. Those handlers fire only
    ''' when DataBind reaches the Repeater. A separate handler writes a style into slot 0 of its
    ''' literal: a billed value of "N" yields "display:none;" and any other value yields an empty
    ''' string, so the element stays visible.
    ''' </summary>
    Public Sub __DataBind__control92(sender As Object, e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("billed") = "N", "display:none;", ""), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control94(__ctrl As Control)
        ' The container handed in by the template builder receives children through
        ' IParserAccessor, and AddParsedSubObject appends them in call order, which is the order
        ' they render.
        Dim parser As IParserAccessor = __ctrl
        ' The header content is a single literal read from the page's resource data rather than an
        ' inline string, so its markup is not visible here and changes to it go through that
        ' resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7396, 3289, True))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control96() As DataBoundLiteralControl
        ' The constructor sizes 9 static and 8 data-bound slots, and the literal renders them
        ' interleaved as static0, bound0, static1, bound1 … bound7, static8, so the counts here
        ' must match the SetStaticString and SetDataBoundString indexes used below.
        Dim literal As DataBoundLiteralControl = New DataBoundLiteralControl(9, 8)
        literal.TemplateControl = Me
        ' Static slot 0 opens the row and its first cell; the row number from bound slot 0 is
        ' written right after it.
        literal.SetStaticString(0, vbCrLf & "                                                <tr style='cursor: auto;'>" & vbCrLf & "                                                    <td style=""white-space:initial"">" & vbCrLf & "                                                            ")
        literal.SetStaticString(1, vbCrLf & "                                                        </td>" & vbCrLf & "                                                  <td style=""white-space:initial"">" & vbCrLf & "                                                           ")
        ' Slots 2 through 5 open right-aligned cells, which hold the four quantity values bound in
        ' slots 2 to 5.
        literal.SetStaticString(2, vbCrLf & "                                                        </td>" & vbCrLf & "                                                    <td style=""white-space:initial;text-align:right;"">" & vbCrLf & "                                                           ")
        literal.SetStaticString(3, vbCrLf & "                                                        </td>" & vbCrLf & "                                                      <td style=""white-space:initial;text-align:right;"">" & vbCrLf & "                                                           ")
        literal.SetStaticString(4, vbCrLf & "                                                        </td>" & vbCrLf & "                                                    <td style=""white-space:initial;text-align:right;"">" & vbCrLf & "                                                           ")
        literal.SetStaticString(5, vbCrLf & "                                                        </td>" & vbCrLf & "                                                      <td style=""white-space:initial;text-align:right;"">" & vbCrLf & "                                                           ")
        literal.SetStaticString(6, vbCrLf & "                                                        </td>" & vbCrLf & "                                                     <td style=""white-space:initial"">" & vbCrLf & "                                                           ")
        literal.SetStaticString(7, vbCrLf & "                                                        </td>" & vbCrLf & "                                                      <td style=""white-space:initial"">" & vbCrLf & "                                                           ")
        ' The last static slot opens a final cell but does not close it; the checkbox and hidden
        ' inputs added after this literal sit inside that cell, and the closing tags come from the
        ' trailing literal in the item template.
        literal.SetStaticString(8, vbCrLf & "                                                        </td>" & vbCrLf & "                                                        <td>" & vbCrLf & "                                                            ")
        ' Without this handler the eight bound slots stay unset and the row renders with empty
        ' cells between the static markup.
        AddHandler literal.DataBinding, AddressOf __DataBind__control96
        Return literal
    End Function

    ''' <summary>
    ''' Runs once per RepeaterItem during data binding; BindingContainer is the item, so DataItem is
    ''' that row's record and each column name must exist in the bound data.
    ''' </summary>
    Public Sub __DataBind__control96(sender As Object, e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so adding 1 gives a one-based serial number: the third item,
        ' index 2, shows 3.
        literal.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' Slots 1 to 7 map to Medicine, Qty, SaleQty, Loose, Saleloose, ReqDate and Status, in
        ' that column order, matching the cell order opened by static slots 1 to 7.
        literal.SetDataBoundString(1, Convert.ToString(container.DataItem("Medicine"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(3, Convert.ToString(container.DataItem("SaleQty"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(4, Convert.ToString(container.DataItem("Loose"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(5, Convert.ToString(container.DataItem("Saleloose"), CultureInfo.CurrentCulture))
        ' The date text follows the current culture of the request thread, so its format can
        ' differ between servers or users with different culture settings.
        literal.SetDataBoundString(6, Convert.ToString(container.DataItem("ReqDate"), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(7, Convert.ToString(container.DataItem("Status"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control97() As HtmlInputCheckBox
        ' Each item gets its own checkbox; because RepeaterItem is a naming container, the shared
        ' ID "chkselectMed" becomes a distinct client ID per row.
        Dim checkBox As HtmlInputCheckBox = New HtmlInputCheckBox()
        checkBox.TemplateControl = Me
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "chkselectMed"
        ' The class attribute is the same on every row, so client-side code can select all row
        ' checkboxes with one class selector where IDs differ.
        DirectCast(checkBox, IAttributeAccessor).SetAttribute("class", "chkselectMed")
        ' Every row starts selected, so a row counts as chosen unless the user clears it.
        checkBox.Checked = True
        Return checkBox
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control98() As HtmlInputHidden
        ' The hidden inputs below each carry one column of the row into the rendered form so they
        ' can be read on the client or after a postback; their values are set only during data
        ' binding.
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidGenericName"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control98
        Return hidden
    End Function

    Public Sub __DataBinding__control98(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' If the column holds DBNull, Convert.ToString yields an empty string, so the hidden field
        ' renders with an empty value rather than failing.
        hidden.Value = Convert.ToString(container.DataItem("Generic"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control99() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidGenericCode"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control99
        Return hidden
    End Function

    Public Sub __DataBinding__control99(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("GenericCode"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control100() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidMedicineName"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control100
        Return hidden
    End Function

    Public Sub __DataBinding__control100(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Medicine is also shown in a visible cell; this copy keeps it in a form field where the
        ' cell text cannot be posted back.
        hidden.Value = Convert.ToString(container.DataItem("Medicine"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control101() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidMedicineCode"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control101
        Return hidden
    End Function

    Public Sub __DataBinding__control101(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("MedicineCode"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control102() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidLoose"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control102
        Return hidden
    End Function

    Public Sub __DataBinding__control102(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Loose appears both here and in the visible Loose cell; both read the same column, so
        ' they show the same value for a row.
        hidden.Value = Convert.ToString(container.DataItem("Loose"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control103() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidBreakQty"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control103
        Return hidden
    End Function

    Public Sub __DataBinding__control103(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' The column name is read as "BreakQTY"; the bound data must supply that column or the
        ' lookup fails when the row binds.
        hidden.Value = Convert.ToString(container.DataItem("BreakQTY"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control104() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidBreakableitem"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control104
        Return hidden
    End Function

    Public Sub __DataBinding__control104(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("Breakable"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control105() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidMrpType"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control105
        Return hidden
    End Function

    Public Sub __DataBinding__control105(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("MrpType"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control106() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidStrip"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control106
        Return hidden
    End Function

    Public Sub __DataBinding__control106(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("Strip"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control107() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidPack"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control107
        Return hidden
    End Function

    Public Sub __DataBinding__control107(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("Pack"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control108() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidQty"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control108
        Return hidden
    End Function

    Public Sub __DataBinding__control108(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        ' Qty is likewise duplicated from the visible cell into a hidden field for form access.
        hidden.Value = Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control109() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidAmount"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control109
        Return hidden
    End Function

    Public Sub __DataBinding__control109(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("Amount"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control110() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        hidden.TemplateControl = Me
        DirectCast(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidUnitAmount"
        AddHandler hidden.DataBinding, AddressOf __DataBinding__control110
        Return hidden
    End Function

    Public Sub __DataBinding__control110(sender As Object, e As EventArgs)
        Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
        hidden.Value = Convert.ToString(container.DataItem("UnitAmount"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control95(__ctrl As Control)
        ' The row literal must be added first because its final static string opens the cell the
        ' checkbox and hidden inputs go into; reordering these calls would break the table markup.
        Dim rowLiteral As DataBoundLiteralControl = __BuildControl__control96()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowLiteral)
        Dim chkselectMed As HtmlInputCheckBox = __BuildControl__control97()
        parser.AddParsedSubObject(chkselectMed)
        ' The whitespace literals between inputs only reproduce the layout of the markup and do
        ' not change behaviour.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidGenericName As HtmlInputHidden = __BuildControl__control98()
        parser.AddParsedSubObject(hidGenericName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidGenericCode As HtmlInputHidden = __BuildControl__control99()
        parser.AddParsedSubObject(hidGenericCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidMedicineName As HtmlInputHidden = __BuildControl__control100()
        parser.AddParsedSubObject(hidMedicineName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidMedicineCode As HtmlInputHidden = __BuildControl__control101()
        parser.AddParsedSubObject(hidMedicineCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidLoose As HtmlInputHidden = __BuildControl__control102()
        parser.AddParsedSubObject(hidLoose)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidBreakQty As HtmlInputHidden = __BuildControl__control103()
        parser.AddParsedSubObject(hidBreakQty)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidBreakableitem As HtmlInputHidden = __BuildControl__control104()
        parser.AddParsedSubObject(hidBreakableitem)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidMrpType As HtmlInputHidden = __BuildControl__control105()
        parser.AddParsedSubObject(hidMrpType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidStrip As HtmlInputHidden = __BuildControl__control106()
        parser.AddParsedSubObject(hidStrip)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidPack As HtmlInputHidden = __BuildControl__control107()
        parser.AddParsedSubObject(hidPack)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidQty As HtmlInputHidden = __BuildControl__control108()
        parser.AddParsedSubObject(hidQty)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidAmount As HtmlInputHidden = __BuildControl__control109()
        parser.AddParsedSubObject(hidAmount)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hidUnitAmount As HtmlInputHidden = __BuildControl__control110()
        parser.AddParsedSubObject(hidUnitAmount)
        ' This closing literal ends the cell opened by the row literal and then the row, so each
        ' item renders one complete tr.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        </td>" & vbCrLf & "                                                    </tr>" & vbCrLf & "                                           "))
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control111(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' The footer closes the tbody and table elements, so the markup rendered before the items
        ' has to open them for the table to be well formed.
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                            </tbody> " & vbCrLf & "                                     </table>" & vbCrLf & "                                     "))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control93() As Repeater
        ' Setting TemplateControl ties the Repeater, like each control above, to this page so its
        ' templates resolve against the page.
        Dim repeater As Repeater = New Repeater()
        repeater.TemplateControl = Me
        ' Each CompiledTemplateBuilder wraps a build method, and the Repeater calls it once per
        ' instance: the header and footer once each, and the item template once for every record
        ' in the data source.
        repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control94))
        repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control95))
        repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control111))
        ' The ID "rptr_MedDetail" is how the rest of the page reaches this Repeater to assign its
        ' data source and bind it.
        repeater.ID = "rptr_MedDetail"
        Return repeater
    End Function
End Class
End Namespace
