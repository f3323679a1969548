Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest

    '''<summary>
    '''__BuildControl__control76 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control76() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(4, 3)
        target.TemplateControl = Me
        target.SetStaticString(0, ControlChars.NewLine & "                            <tr class=""PrevRow"">" & ControlChars.NewLine & "                                <td style=""width: 5%;padding-left:6px;white-space:initial"">" & ControlChars.NewLine & "                                    ")
        target.SetStaticString(1, ControlChars.NewLine & "                                      " & ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 10%;white-space:initial"">" & ControlChars.NewLine & "                                    ")
        target.SetStaticString(2, "<span style=""color:red;"">")
        target.SetStaticString(3, "</span>" & ControlChars.NewLine & "                                      ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control76)
        __BuildControl__control76 = target
    End Function

    '''<summary>
    '''__DataBind__control76 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the literal controls that are parsed from declarative syntax.
    '''</remarks>
    Public Sub __DataBind__control76(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)

        __ctrl.SetDataBoundString(0, Convert.ToString(Container.DataItem("Slno"), System.Globalization.CultureInfo.CurrentCulture))
        __ctrl.SetDataBoundString(1, Convert.ToString(Container.DataItem("ReqNo"), System.Globalization.CultureInfo.CurrentCulture))
        __ctrl.SetDataBoundString(2, Convert.ToString(IIf(Container.DataItem("DRC_CANCEL") = "P", "(Request From Doctor)", ""), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control77 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control77() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hidReqNo"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control77)
        __BuildControl__control77 = target
    End Function

    '''<summary>
    '''__DataBinding__control77 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control77(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("ReqNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control78 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control78() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(2, 1)
        target.TemplateControl = Me
        target.SetStaticString(0, ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 30%;white-space:initial"">" & ControlChars.NewLine & "                                    ")
        target.SetStaticString(1, ControlChars.NewLine & "                                    ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control78)
        __BuildControl__control78 = target
    End Function

    '''<summary>
    '''__DataBind__control78 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the literal controls that are parsed from declarative syntax.
    '''</remarks>
    Public Sub __DataBind__control78(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)

        __ctrl.SetDataBoundString(0, Convert.ToString(Container.DataItem("PharmacyName"), System.Globalization.CultureInfo.CurrentCulture))

    End Sub

    '''<summary>
    '''__BuildControl__control79 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control79() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hdnoutletCode"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control79)
        __BuildControl__control79 = target
    End Function

    '''<summary>
    '''__DataBinding__control79 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control79(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("PharmacyCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control80 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control80() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(2, 1)
        target.TemplateControl = Me
        target.SetStaticString(0, ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 25%;white-space:initial"">" & ControlChars.NewLine & "                                    ")
        target.SetStaticString(1, ControlChars.NewLine & "                                    ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control80)
        __BuildControl__control80 = target
    End Function

    '''<summary>
    '''__DataBind__control80 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the literal controls that are parsed from declarative syntax.
    '''</remarks>
    Public Sub __DataBind__control80(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)

        __ctrl.SetDataBoundString(0, Convert.ToString(Container.DataItem("DoctorName"), System.Globalization.CultureInfo.CurrentCulture))

    End Sub

    '''<summary>
    '''__BuildControl__control81 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control81() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hdnDoctorCode"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control81)
        __BuildControl__control81 = target
    End Function

    '''<summary>
    '''__DataBinding__control81 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control81(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("DoctorCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control82 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control82() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hdndocName"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control82)
        __BuildControl__control82 = target
    End Function

    '''<summary>
    '''__DataBinding__control82 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control82(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("DoctorName"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control83 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control83() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hdnpaymode"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control83)
        __BuildControl__control83 = target
    End Function

    '''<summary>
    '''__DataBinding__control83 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control83(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("PaymentMode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control84 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control84() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(2, 1)
        target.TemplateControl = Me
        target.SetStaticString(0, ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 20%;white-space:initial"">" & ControlChars.NewLine & "                                    ")
        target.SetStaticString(1, ControlChars.NewLine & "                                      ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control84)
        __BuildControl__control84 = target
    End Function

    '''<summary>
    '''__DataBind__control84 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the literal controls that are parsed from declarative syntax.
    '''</remarks>
    Public Sub __DataBind__control84(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)

        __ctrl.SetDataBoundString(0, Convert.ToString(Container.DataItem("RequestDate"), System.Globalization.CultureInfo.CurrentCulture))

    End Sub

    '''<summary>
    '''__BuildControl__control85 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control85() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hidReqDate"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control85)
        __BuildControl__control85 = target
    End Function

    '''<summary>
    '''__DataBinding__control85 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control85(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("RequestDate"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control86 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control86() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hidPriority"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control86)
        __BuildControl__control86 = target
    End Function

    '''<summary>
    '''__DataBinding__control86 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control86(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("Priority"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control87 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control87() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim target As New System.Web.UI.HtmlControls.HtmlInputHidden()
        target.TemplateControl = Me
        target.ID = "hidDisAdvice"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control87)
        __BuildControl__control87 = target
    End Function

    '''<summary>
    '''__DataBinding__control87 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the HtmlInputHidden control.
    '''</remarks>
    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = Convert.ToString(Container.DataItem("DisAdvice"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    '''<summary>
    '''__BuildControl__control88 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control88() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(2, 1)
        target.TemplateControl = Me
        target.SetStaticString(0, "                     " & ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 10%;white-space:initial"">" & ControlChars.NewLine & "                                ")
        target.SetStaticString(1, ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                <td style=""width: 5%;white-space:initial;line-height:7px"">" & ControlChars.NewLine & "                                    ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control88)
        __BuildControl__control88 = target
    End Function

    '''<summary>
    '''__DataBind__control88 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the literal controls that are parsed from declarative syntax.
    '''</remarks>
    Public Sub __DataBind__control88(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)

        __ctrl.SetDataBoundString(0, Convert.ToString(Container.DataItem("UserName").ToString(), System.Globalization.CultureInfo.CurrentCulture))

    End Sub

    '''<summary>
    '''__BuildControl__control89 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control89() As System.Web.UI.WebControls.ImageButton
        Dim target As New System.Web.UI.WebControls.ImageButton()
        target.TemplateControl = Me
        target.ApplyStyleSheetSkin(Me)
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px;margin-top:0px")
        target.CssClass = "NewButton"
        target.ID = "imgView"
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control89)
        __BuildControl__control89 = target
    End Function

    '''<summary>
    '''__DataBinding__control89 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the ImageButton control.
    '''</remarks>
    Public Sub __DataBinding__control89(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim __container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.ImageUrl = Convert.ToString(IIf(__container.DataItem("DRC_CANCEL") = "N", "../Img/Edit.png", IIf(__container.DataItem("DRC_CANCEL") = "P", "../Img/Edit.png", "../Img/delete.png")), System.Globalization.CultureInfo.CurrentCulture)
        __ctrl.CommandName = Convert.ToString(IIf(__container.DataItem("DRC_CANCEL") = "N", "ViewRow", IIf(__container.DataItem("DRC_CANCEL") = "P", "ViewRow", "")), System.Globalization.CultureInfo.CurrentCulture)
        __ctrl.ToolTip = Convert.ToString(IIf(__container.DataItem("DRC_CANCEL") = "N", "View Item", IIf(__container.DataItem("DRC_CANCEL") = "P", "View Item", "Cancelled")), System.Globalization.CultureInfo.CurrentCulture)
        __ctrl.CommandArgument = Convert.ToString(__container.DataItem("ReqNo"), System.Globalization.CultureInfo.CurrentCulture)
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("data-ph", Convert.ToString(__container.DataItem("PharmacyCode"), System.Globalization.CultureInfo.CurrentCulture))
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("data-doc", Convert.ToString(__container.DataItem("DoctorCode"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    '''<summary>
    '''__BuildControl__control90 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control90() As System.Web.UI.WebControls.ImageButton
        Dim target As New System.Web.UI.WebControls.ImageButton()
        target.TemplateControl = Me
        target.ApplyStyleSheetSkin(Me)
        target.ImageUrl = "../Img/26.png"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px;margin-top:0px")
        target.CommandName = "ShowMedicine"
        target.CssClass = "NewButton btnShow"
        target.ID = "imgShow"
        target.ToolTip = "ShowDetail"
        __BuildControl__control90 = target
    End Function

    '''<summary>
    '''__BuildControl__control91 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control91() As System.Web.UI.WebControls.ImageButton
        Dim target As New System.Web.UI.WebControls.ImageButton()
        target.TemplateControl = Me
        target.ApplyStyleSheetSkin(Me)
        target.ImageUrl = "../Img/Reschedule.jpg"
        CType(target, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 1px;margin-top:2px;width:16px;")
        target.CommandName = "RepeatMedicine"
        target.CssClass = "NewButton btnRepeat"
        target.ID = "imgRepeatMed"
        target.ToolTip = "Repeat Medicine"
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBinding__control91)
        __BuildControl__control91 = target
    End Function

    '''<summary>
    '''__DataBinding__control91 method.
    '''</summary>
    '''<remarks>
    '''This method is used to data bind the ImageButton control.
    '''</remarks>
    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.CommandArgument = Convert.ToString(Container.DataItem("ReqNo"), System.Globalization.CultureInfo.CurrentCulture)

    End Sub

    '''<summary>
    '''__BuildControl__control92 building function.
    '''</summary>
    '''<remarks>
    '''This function is used to parse and build the controls defined in the markup
    '''and handles the necessary assignments.  This is useful for creating an instance
    '''of the control using templating.
    '''</remarks>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control92() As System.Web.UI.DataBoundLiteralControl
        Dim target As New System.Web.UI.DataBoundLiteralControl(2, 1)
        target.TemplateControl = Me
        target.SetStaticString(0, ControlChars.NewLine & "                                    </td>" & ControlChars.NewLine & "                                    <td>" & ControlChars.NewLine & "                                    <img src=""../Img/billed.png"" title=""Billed""  style='")
        target.SetStaticString(1, "'/>   " & ControlChars.NewLine & "                                </td>" & ControlChars.NewLine & "                                " & ControlChars.NewLine & "                            </tr>" & ControlChars.NewLine & "                          <tr class=""clstrMedDetail""  style=""display: none"">" & ControlChars.NewLine & "                     <td style=""width:1%;display:none""></td> " & ControlChars.NewLine & "                     <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                      <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                       <td style=""width:1%;display:none""></td> " & ControlChars.NewLine & "                       <td style=""width:1%;display:none""></td> " & ControlChars.NewLine & "                       <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                        <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                        <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                         <td style=""width:1%;display:none""></td>" & ControlChars.NewLine & "                              <td  class=""colspan"" colspan=""10"" >" & ControlChars.NewLine & ControlChars.NewLine & "                                  <div class=""clsdivMedDetail LGBorder LGShadow"" style=""width: 98%;display:none;margin-left: 1%"" id=""divMedDetail"">" & ControlChars.NewLine & "                                       ")
        AddHandler target.DataBinding, New System.EventHandler(AddressOf Me.__DataBind__control92)
        __BuildControl__control92 = target
    End Function


End Class
End Namespace
