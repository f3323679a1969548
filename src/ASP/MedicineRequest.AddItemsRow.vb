' Builds the per-row controls of an item repeater on the medicine request page: hidden inputs that
' carry one column of each row's data into the rendered form, an empty check field, and edit and
' delete image buttons. Each build function creates a control, gives it a row-local ID and, for
' most controls, attaches a DataBinding handler. When a row is bound, that handler reaches the row
' through BindingContainer and copies a named field of its DataItem into the control as a
' culture-formatted string. The edit and delete buttons carry the row's ItemSlno as their command
' argument and are shown only while BILLNO is "N".
Imports System.Web.UI
Imports CylazaFx40.Mediware.CAS.Core.Services
Imports CylazaFx40.Mediware.CAS.SqlDataLayer
Imports CylazaFx40.Mediware.CAS.Core
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest


#Region "Page Components"

#Region "ItemRepeater"

#Region "HiddenFields"

    ''' <summary>
    ''' Runs during the row's data binding, when RepeaterItem.DataItem holds the source record. If
    ''' it is called at any other time, DataItem can be Nothing and the lookup fails. DirectCast
    ''' also throws InvalidCastException if this input is placed anywhere other than directly in a
    ''' repeater item template.
    ''' </summary>
    Public Sub __DataBinding__control28(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' Convert.ToString with a provider returns an empty string for Nothing or DBNull, so a
        ' missing pharmacy code renders as an empty value rather than raising an error. Non-string
        ' values are formatted with the current culture.
        hid.Value = Convert.ToString(Item.DataItem("PharmacyCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Every hidden-field builder follows this pattern: create the input, bind it to the page as
    ''' its template control, give it a fixed ID, and wire a binding handler. The row's container
    ''' makes the fixed ID unique per row.
    ''' </summary>
    Private Function __BuildControl__control29() As HtmlInputHidden

        __BuildControl__control29 = New HtmlInputHidden
        __BuildControl__control29.TemplateControl = Me

        DirectCast(__BuildControl__control29, IAttributeAccessor).SetAttribute("type", "hidden")
        ' "hidQty" is unique only inside its RepeaterItem naming container. Code that reads the
        ' posted quantity must call FindControl on the item, not on the page.
        __BuildControl__control29.ID = "hidQty"
        ' Without this handler the input keeps an empty value and posts nothing useful back. The
        ' handler is wired at build time so it fires when the repeater binds the row.
        AddHandler __BuildControl__control29.DataBinding, New EventHandler(AddressOf __DataBinding__control29)
    End Function

    Public Sub __DataBinding__control29(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' Qty is rendered through CurrentCulture, so code that reads this value back must parse it
        ' with the same culture.
        hid.Value = Convert.ToString(Item.DataItem("Qty"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control30() As HtmlInputHidden

        __BuildControl__control30 = New HtmlInputHidden
        __BuildControl__control30.TemplateControl = Me

        DirectCast(__BuildControl__control30, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control30.ID = "hidAmount"
        AddHandler __BuildControl__control30.DataBinding, New EventHandler(AddressOf __DataBinding__control30)
    End Function

    Public Sub __DataBinding__control30(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' As a worked case, an Amount of 12.5 renders as "12.5" under an English culture but as
        ' "12,5" where comma is the decimal separator. A parse under the invariant culture would
        ' then misread or reject it.
        hid.Value = Convert.ToString(Item.DataItem("Amount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control31() As HtmlInputHidden

        __BuildControl__control31 = New HtmlInputHidden
        __BuildControl__control31.TemplateControl = Me

        DirectCast(__BuildControl__control31, IAttributeAccessor).SetAttribute("type", "hidden")
        ' "hidItemSlno" holds the same ItemSlno value that the edit and delete buttons below use
        ' as their command argument. This lets a row's hidden data be matched to the button
        ' clicked.
        __BuildControl__control31.ID = "hidItemSlno"
        AddHandler __BuildControl__control31.DataBinding, New EventHandler(AddressOf __DataBinding__control31)
    End Function

    Public Sub __DataBinding__control31(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        hid.Value = Convert.ToString(Item.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control32() As HtmlInputHidden

        __BuildControl__control32 = New HtmlInputHidden
        __BuildControl__control32.TemplateControl = Me

        DirectCast(__BuildControl__control32, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control32.ID = "hidUnitAmount"
        AddHandler __BuildControl__control32.DataBinding, New EventHandler(AddressOf __DataBinding__control32)
    End Function

    Public Sub __DataBinding__control32(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' UnitAmount is a separate field from Amount and is copied as-is. No arithmetic between
        ' the two happens here.
        hid.Value = Convert.ToString(Item.DataItem("UnitAmount"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control33() As HtmlInputHidden

        __BuildControl__control33 = New HtmlInputHidden
        __BuildControl__control33.TemplateControl = Me

        DirectCast(__BuildControl__control33, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control33.ID = "hidSaved"
        AddHandler __BuildControl__control33.DataBinding, New EventHandler(AddressOf __DataBinding__control33)
    End Function

    Public Sub __DataBinding__control33(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' Saved, Removed and Edited are copied verbatim as strings. A Boolean True becomes "True",
        ' and DBNull becomes "".
        hid.Value = Convert.ToString(Item.DataItem("Saved"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control34() As HtmlInputHidden

        __BuildControl__control34 = New HtmlInputHidden
        __BuildControl__control34.TemplateControl = Me

        DirectCast(__BuildControl__control34, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control34.ID = "hidRemoved"
        AddHandler __BuildControl__control34.DataBinding, New EventHandler(AddressOf __DataBinding__control34)
    End Function

    Public Sub __DataBinding__control34(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' Keeps the row's Removed field in the form, so the value stays with the row across a
        ' postback.
        hid.Value = Convert.ToString(Item.DataItem("Removed"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control35() As HtmlInputHidden

        __BuildControl__control35 = New HtmlInputHidden
        __BuildControl__control35.TemplateControl = Me

        DirectCast(__BuildControl__control35, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control35.ID = "hidEdited"
        AddHandler __BuildControl__control35.DataBinding, New EventHandler(AddressOf __DataBinding__control35)
    End Function

    Public Sub __DataBinding__control35(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' The Edited field is copied unchanged. Any meaning of its value lies in the code that
        ' reads it.
        hid.Value = Convert.ToString(Item.DataItem("Edited"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control36() As HtmlInputHidden

        __BuildControl__control36 = New HtmlInputHidden
        __BuildControl__control36.TemplateControl = Me

        DirectCast(__BuildControl__control36, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control36.ID = "hidTemplate"
        AddHandler __BuildControl__control36.DataBinding, New EventHandler(AddressOf __DataBinding__control36)
    End Function

    Public Sub __DataBinding__control36(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' The key here is lowercase "template", unlike the other keys. It must match the data
        ' source's column name as written.
        hid.Value = Convert.ToString(Item.DataItem("template"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control37() As HtmlInputHidden

        __BuildControl__control37 = New HtmlInputHidden
        __BuildControl__control37.TemplateControl = Me

        DirectCast(__BuildControl__control37, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control37.ID = "hidbillNo"
        AddHandler __BuildControl__control37.DataBinding, New EventHandler(AddressOf __DataBinding__control37)
    End Function

    Public Sub __DataBinding__control37(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' BILLNO is also the value the image-button handlers test against "N" to decide whether
        ' edit and delete are shown.
        hid.Value = Convert.ToString(Item.DataItem("BILLNO"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control38() As HtmlInputHidden

        __BuildControl__control38 = New HtmlInputHidden
        __BuildControl__control38.TemplateControl = Me

        DirectCast(__BuildControl__control38, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control38.ID = "hidLoose"
        AddHandler __BuildControl__control38.DataBinding, New EventHandler(AddressOf __DataBinding__control38)
    End Function

    Public Sub __DataBinding__control38(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        hid.Value = Convert.ToString(Item.DataItem("Loose"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control39() As HtmlInputHidden

        __BuildControl__control39 = New HtmlInputHidden
        __BuildControl__control39.TemplateControl = Me

        DirectCast(__BuildControl__control39, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control39.ID = "hidBreakQty"
        AddHandler __BuildControl__control39.DataBinding, New EventHandler(AddressOf __DataBinding__control39)
    End Function

    Public Sub __DataBinding__control39(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' The key is "BreakQTY" while the ID is "hidBreakQty". Renaming either one does not change
        ' the other.
        hid.Value = Convert.ToString(Item.DataItem("BreakQTY"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control40() As HtmlInputHidden

        __BuildControl__control40 = New HtmlInputHidden
        __BuildControl__control40.TemplateControl = Me

        DirectCast(__BuildControl__control40, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control40.ID = "hidBreakableitem"
        AddHandler __BuildControl__control40.DataBinding, New EventHandler(AddressOf __DataBinding__control40)
    End Function

    Public Sub __DataBinding__control40(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' The ID "hidBreakableitem" and the data key "Breakable" differ. Anything that looks the
        ' field up by ID must use the ID, not the column name.
        hid.Value = Convert.ToString(Item.DataItem("Breakable"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control41() As HtmlInputHidden

        __BuildControl__control41 = New HtmlInputHidden
        __BuildControl__control41.TemplateControl = Me

        DirectCast(__BuildControl__control41, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control41.ID = "hidMrpType"
        AddHandler __BuildControl__control41.DataBinding, New EventHandler(AddressOf __DataBinding__control41)
    End Function

    Public Sub __DataBinding__control41(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        hid.Value = Convert.ToString(Item.DataItem("MrpType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control42() As HtmlInputHidden

        __BuildControl__control42 = New HtmlInputHidden
        __BuildControl__control42.TemplateControl = Me

        DirectCast(__BuildControl__control42, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control42.ID = "hidStrip"
        AddHandler __BuildControl__control42.DataBinding, New EventHandler(AddressOf __DataBinding__control42)
    End Function

    Public Sub __DataBinding__control42(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        ' Strip and Pack are copied the same way as Loose. Each lands in its own hidden input with
        ' no conversion beyond ToString.
        hid.Value = Convert.ToString(Item.DataItem("Strip"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control43() As HtmlInputHidden

        __BuildControl__control43 = New HtmlInputHidden
        __BuildControl__control43.TemplateControl = Me

        DirectCast(__BuildControl__control43, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control43.ID = "hidPack"
        AddHandler __BuildControl__control43.DataBinding, New EventHandler(AddressOf __DataBinding__control43)
    End Function

    Public Sub __DataBinding__control43(sender As Object, e As EventArgs)
        Dim hid As System.Web.UI.HtmlControls.HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
        Dim Item As RepeaterItem = DirectCast(hid.BindingContainer, RepeaterItem)
        hid.Value = Convert.ToString(Item.DataItem("Pack"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Unlike the other hidden inputs, "hdncheck" has no binding handler. It starts empty in every
    ''' row, and only code outside this binding path can give it a value.
    ''' </summary>
    Private Function __BuildControl__control44() As HtmlInputHidden

        __BuildControl__control44 = New HtmlInputHidden
        __BuildControl__control44.TemplateControl = Me

        DirectCast(__BuildControl__control44, IAttributeAccessor).SetAttribute("type", "hidden")
        __BuildControl__control44.ID = "hdncheck"
        ' An explicit empty initial value means the field posts back "" unless something changes
        ' it.
        __BuildControl__control44.Value = ""
    End Function

#End Region

#Region "ImageButton"

    ''' <summary>
    ''' Builds the per-row edit button. TemplateControl = Me resolves the relative ImageUrl against
    ''' the page's folder: "../Img/Edit.png" from ~/NS/ points to ~/Img/Edit.png.
    ''' </summary>
    Private Function __BuildControl__control45() As ImageButton

        __BuildControl__control45 = New ImageButton
        __BuildControl__control45.TemplateControl = Me

        ' The page's style-sheet skin is applied first, so the ImageUrl, CssClass and other
        ' properties assigned after this line override anything the skin sets.
        __BuildControl__control45.ApplyStyleSheetSkin(Me)

        __BuildControl__control45.ImageUrl = "../Img/Edit.png"
        ' This inline style is written as a raw attribute. In the browser it takes precedence over
        ' conflicting rules from the NewButton CSS class.
        DirectCast(__BuildControl__control45, IAttributeAccessor).SetAttribute("Style", "padding: 1px; cursor: pointer;margin-top:0px;")

        ' Clicking causes a postback, and the command bubbles up to the repeater's ItemCommand
        ' event. There "EditItem" and the CommandArgument set during binding identify the action
        ' and the row.
        __BuildControl__control45.CommandName = "EditItem"
        __BuildControl__control45.CssClass = "NewButton"
        __BuildControl__control45.ID = "imgEdit"
        __BuildControl__control45.ToolTip = "Edit Item"
        ' The binding handler must run for the button to get its row key and visibility. A button
        ' that is never bound keeps an empty CommandArgument and stays visible.
        AddHandler __BuildControl__control45.DataBinding, New EventHandler(AddressOf __DataBinding__control45)
    End Function

    ''' <summary>
    ''' Sets three things per row from the bound DataItem: a data-item attribute for client script,
    ''' the server-side command argument, and visibility.
    ''' </summary>
    Public Sub __DataBinding__control45(sender As Object, e As EventArgs)
        Dim img As ImageButton = DirectCast(sender, ImageButton)

        Dim Item As RepeaterItem = DirectCast(img.BindingContainer, RepeaterItem)
        ' Only the edit button exposes ItemSlno to the browser as an HTML attribute. The delete
        ' button carries it only as its server-side CommandArgument.
        DirectCast(img, IAttributeAccessor).SetAttribute("data-item", Convert.ToString(Item.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture))
        img.CommandArgument = Convert.ToString(Item.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
        ' The comparison yields the string "true" or "false", and CBool turns it back into a
        ' Boolean. For example, BILLNO "N" gives "true", so the button is shown, while "Y" gives
        ' "false". A hidden button is not rendered at all, so that row cannot raise the command
        ' from the page.
        img.Visible = CBool(IIf(Item.DataItem("BILLNO") = "N", "true", "false"))
    End Sub

    ''' <summary>
    ''' Builds the delete button with the same skin-then-properties order as the edit button,
    ''' differing only in image, padding, command name, ID and tooltip.
    ''' </summary>
    Private Function __BuildControl__control46() As ImageButton

        __BuildControl__control46 = New ImageButton
        __BuildControl__control46.TemplateControl = Me

        __BuildControl__control46.ApplyStyleSheetSkin(Me)

        __BuildControl__control46.ImageUrl = "../Img/Clear.png"
        DirectCast(__BuildControl__control46, IAttributeAccessor).SetAttribute("Style", "padding: 2px; cursor: pointer;margin-top:0px;")

        ' "DeleteItem" is the command name the repeater's ItemCommand event receives. It is
        ' distinguished from "EditItem" only by this string.
        __BuildControl__control46.CommandName = "DeleteItem"
        __BuildControl__control46.CssClass = "NewButton"
        __BuildControl__control46.ID = "imgDelete"
        __BuildControl__control46.ToolTip = "Delete Item"
        AddHandler __BuildControl__control46.DataBinding, New EventHandler(AddressOf __DataBinding__control46)
    End Function

    Public Sub __DataBinding__control46(sender As Object, e As EventArgs)
        Dim img As ImageButton = DirectCast(sender, ImageButton)

        Dim Item As RepeaterItem = DirectCast(img.BindingContainer, RepeaterItem)
        ' As with edit, the row's ItemSlno is converted under the current culture. A numeric key
        ' therefore arrives in the ItemCommand handler as a string to be parsed.
        img.CommandArgument = Convert.ToString(Item.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
        ' Uses the same BILLNO rule as the edit button, so both buttons appear or disappear
        ' together for a given row.
        img.Visible = CBool(IIf(Item.DataItem("BILLNO") = "N", "true", "false"))

    End Sub

#End Region

#End Region
#End Region
End Class
End Namespace
