Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared across every instance of the page class, so the resource read and dependency list
    ''' below run on the first construction only and later instances reuse the cached values.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the string resource returned by ReadStringResource. Each
    ''' CreateResourceBasedLiteralControl call in the tree-building methods reads its markup from
    ''' this resource, so it has to be loaded before any tree is built.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the two page files returned by GetWrappedFileDependencies, filled once
    ''' together with the string resource.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every instance, outside the one-time block, because each page object needs its
        ' own virtual path even when the shared values are already cached.
        Me.AppRelativeVirtualPath = "~/NS/MedicineRequest.aspx"
        ' Guard for the one-time setup; when the flag is already True, construction only sets the
        ' path.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' In VB the array bound is the upper index, so dependencies(1) has two slots, index 0
            ' and index 1.
            Dim dependencies(1) As String
            dependencies(0) = "~/NS/MedicineRequest.aspx"
            dependencies(1) = "~/NS/MedicineRequest.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared fields are assigned. If either step throws,
            ' the flag stays False and the next construction tries the whole block again.
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by method name, such as Page_Load.
    ''' Any page event handler must therefore be attached explicitly to run.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        ' Every build method follows this pattern: create the control, store it in the inherited
        ' field, then set its ID. The field and the control placed in the tree are then the same
        ' object.
        Dim ctrl As New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        ' Fills the progress template. It runs each time the UpdateProgress instantiates its
        ' template, not once, so each instantiation gets a fresh literal.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        divLoadMessage = ctrl
        ' The template is a delegate to __BuildControl__control2, so its content is created only
        ' when the progress panel instantiates it.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
        ctrl.ID = "divLoadMessage"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlreasontxt() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        reasontxt = ctrl
        ' HtmlTextArea has no MaxLength property, so the limit of 100 goes out as a plain HTML
        ' attribute on the rendered textarea.
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "100")
        ctrl.ID = "reasontxt"
        ' Rows 5 and Cols 9 set the textarea's size attributes, but the width of 90% in the style
        ' set just below takes precedence over cols for the rendered width.
        ctrl.Rows = 5
        ctrl.Cols = 9
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:90%")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSubmit() As HtmlInputSubmit
        Dim ctrl As New HtmlInputSubmit()
        btnSubmit = ctrl
        ' The type attribute repeats what HtmlInputSubmit already renders. The style below hides
        ' the button with display:none, so it takes no layout space and cannot be clicked on the
        ' page.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
        ctrl.ID = "btnSubmit"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidreason() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidreason = ctrl
        ' These hidden inputs start empty and round-trip their value through each post, so values
        ' written into them before a post come back on the server.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidreason"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnEntryFrom() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnEntryFrom = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnEntryFrom"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnScCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnScCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnScCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnInSSlno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnInSSlno = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnInSSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnhasRemove() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnhasRemove = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnhasRemove"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDelete() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnDelete = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDelete"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnLooseQtyOnly() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnLooseQtyOnly = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnLooseQtyOnly"
        ' Defaults to "N" on the first render. On a postback, the posted value of the field
        ' replaces this default once post data is loaded.
        ctrl.Value = "N"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_pId() As HtmlGenericControl
        ' The label divs hold only a whitespace literal. Setting InnerText or InnerHtml on them
        ' later replaces that child with the displayed value.
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_pId = ctrl
        ctrl.ID = "divLbl_pId"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_PatientName() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_PatientName = ctrl
        ctrl.ID = "divLbl_PatientName"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_IpNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_IpNo = ctrl
        ctrl.ID = "divLbl_IpNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_AdmitDate() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_AdmitDate = ctrl
        ctrl.ID = "divLbl_AdmitDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_NursingStation() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_NursingStation = ctrl
        ctrl.ID = "divLbl_NursingStation"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        ' Unlike the other label divs, this one starts with fixed text, and that text shows until
        ' the div's content is replaced.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        General Ward"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_RoomType() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_RoomType = ctrl
        ctrl.ID = "divLbl_RoomType"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv_Room() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Div_Room = ctrl
        ctrl.ID = "Div_Room"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_BedNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLbl_BedNo = ctrl
        ctrl.ID = "divLbl_BedNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPatinetoutcontainer() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Patinetoutcontainer = ctrl
        ' The container records the page as its TemplateControl because it owns child controls
        ' built by this class.
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color:Black; background-color: rgb(240, 240, 240);width:100%;margin-top:1px;box-sizing:border-box;padding:10px;")
        ctrl.ID = "Patinetoutcontainer"
        Dim pIdDiv, patientNameDiv, ipNoDiv, admitDateDiv, nursingStationDiv, roomTypeDiv, roomDiv, bedNoDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        ' Children render in the order they are added, so each div must be added between the
        ' literal that opens its table cell and the literal that closes it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             " & vbCrLf & "               <table style=""width:100%;"">" & vbCrLf & "                   <tr>" & vbCrLf & "                   <td>" & vbCrLf & "                   Patient ID" & vbCrLf & "                   </td>" & vbCrLf & "                   <td>" & vbCrLf & "                   "))
        pIdDiv = Me.__BuildControldivLbl_pId()
        parser.AddParsedSubObject(pIdDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   </td>" & vbCrLf & "                   <td>" & vbCrLf & "                    Patient Name" & vbCrLf & "                   </td>" & vbCrLf & "                   <td>" & vbCrLf & "                     "))
        patientNameDiv = Me.__BuildControldivLbl_PatientName()
        parser.AddParsedSubObject(patientNameDiv)
        ' Uses offset 0 and length 273 of the shared string resource instead of an inline literal
        ' for the markup between the patient name and IP number cells. The slices used in divtop
        ' start right after this one, at 273.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 273, True))
        ipNoDiv = Me.__BuildControldivLbl_IpNo()
        parser.AddParsedSubObject(ipNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     Admission Date" & vbCrLf & "                   " & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     "))
        admitDateDiv = Me.__BuildControldivLbl_AdmitDate()
        parser.AddParsedSubObject(admitDateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     Nursing Station" & vbCrLf & "                    " & vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                        "))
        nursingStationDiv = Me.__BuildControldivLbl_NursingStation()
        parser.AddParsedSubObject(nursingStationDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                   </tr>" & vbCrLf & "                   <tr>" & vbCrLf & "                   <td>" & vbCrLf & "                     Room Type" & vbCrLf & "                    " & vbCrLf & "                   </td>" & vbCrLf & "                   <td>" & vbCrLf & "                    "))
        roomTypeDiv = Me.__BuildControldivLbl_RoomType()
        parser.AddParsedSubObject(roomTypeDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     Room " & vbCrLf & "                   " & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     "))
        roomDiv = Me.__BuildControlDiv_Room()
        parser.AddParsedSubObject(roomDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                     Bed" & vbCrLf & "                    " & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                    "))
        bedNoDiv = Me.__BuildControldivLbl_BedNo()
        parser.AddParsedSubObject(bedNoDiv)
        ' Closes the row and the table opened by the first literal, so the literals in this method
        ' together form balanced table markup.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                   </tr>" & vbCrLf & "                   </table>" & vbCrLf & "             " & vbCrLf & "             " & vbCrLf & "                " & vbCrLf & "                 "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv_Med_Req_No() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Div_Med_Req_No = ctrl
        ' The value div and the caption div written by RqstNoConatiner use paired classes, txt1
        ' for the caption and txt2 for the value.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        ctrl.ID = "Div_Med_Req_No"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidPrevSlno() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidPrevSlno = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPrevSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRqstNoConatiner() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        RqstNoConatiner = ctrl
        ctrl.ID = "RqstNoConatiner"
        Dim medReqNoDiv As HtmlGenericControl
        Dim prevSlnoHidden As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        ' The caption is static markup. Only Div_Med_Req_No, added next, is a server control whose
        ' content can be changed.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""bedshift_popup_txt1"">" & vbCrLf & "                        Request no.</div>" & vbCrLf & "                    "))
        medReqNoDiv = Me.__BuildControlDiv_Med_Req_No()
        parser.AddParsedSubObject(medReqNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ' The hidden field sits inside the same container as the request number, so hiding or
        ' removing the container also removes it from the rendered form.
        prevSlnoHidden = Me.__BuildControlhidPrevSlno()
        parser.AddParsedSubObject(prevSlnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDocName() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtDocName = ctrl
        ctrl.ID = "txtDocName"
        ' Mandatory is only a class name here, and no check is made in this code. The same class
        ' is on reasontxt and, through CssClass, on DdlPrioriytStat.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' autocomplete off keeps the browser from offering earlier typed entries in this box.
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ' Shares tabindex 1 with chkadvondis. Browsers break ties in tab order by document order,
        ' so the doctor name box, which comes first in the markup, is reached first.
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 96.5%;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHidDocCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        HidDocCode = ctrl
        ctrl.ID = "HidDocCode"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCommonMed() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtCommonMed = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtCommonMed"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 96.2%; padding:4px")
        ' Tab order in this form runs 1 for the doctor name and the checkbox, 2 for this box, and
        ' 3 for DdlPrioriytStat.
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidCommnmedCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidCommnmedCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCommnmedCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAdviceDuschargeLabel() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        AdviceDuschargeLabel = ctrl
        ctrl.ID = "AdviceDuschargeLabel"
        ' An empty style attribute renders as style="" and carries no styling.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
        Dim parser As IParserAccessor = ctrl
        ' The label's for attribute names chkadvondis, the checkbox's server ID. Clicking the
        ' label text toggles the box only while the rendered id equals that ID.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   " & vbCrLf & "                        <label for=""chkadvondis"">" & vbCrLf & "                            Advice on Discharge</label>"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkadvondis() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkadvondis = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkadvondis"
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
        ' The checkbox floats left, so the "Yes" label added after it in AdviceDuschargecheckbox
        ' sits beside it.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float:left;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAdviceDuschargecheckbox() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        AdviceDuschargecheckbox = ctrl
        ctrl.ID = "AdviceDuschargecheckbox"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
        Dim adviceCheckBox As HtmlInputCheckBox
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ' The checkbox is built inside this wrapper, between two literals, so it renders before
        ' its "Yes" label.
        adviceCheckBox = Me.__BuildControlchkadvondis()
        parser.AddParsedSubObject(adviceCheckBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <label for=""chkadvondis"" style=""padding: 5px"">" & vbCrLf & "                            Yes</label>" & vbCrLf & "                 "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivtop() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divtop = ctrl
        ' divtop holds the whole upper form, and it is the container these nested build methods
        ' feed.
        ctrl.TemplateControl = Me
        ctrl.ID = "divtop"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%;height:100%")
        Dim requestNoContainer As HtmlGenericControl
        Dim docNameText As HtmlInputText
        Dim docCodeHidden As HtmlInputHidden
        Dim commonMedText As HtmlInputText
        Dim commonMedCodeHidden As HtmlInputHidden
        Dim adviceLabelDiv, adviceCheckBoxDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        ' Opens the left column div and its table, which the literals that follow continue and
        ' later close.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               " & vbCrLf & "                <div class=""bedshift_popup_lft"" id=""divleft"" style=""width:50%"">" & vbCrLf & "                <table style=""width:100%"">" & vbCrLf & "                <tr>" & vbCrLf & "                <td>" & vbCrLf & "                "))
        requestNoContainer = Me.__BuildControlRqstNoConatiner()
        parser.AddParsedSubObject(requestNoContainer)
        ' Next resource slice: offset 273 with length 296 ends at 569. That is where the following
        ' slice starts, so the three slices in this method read one continuous run of the
        ' resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(273, 296, True))
        docNameText = Me.__BuildControltxtDocName()
        parser.AddParsedSubObject(docNameText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        docCodeHidden = Me.__BuildControlHidDocCode()
        parser.AddParsedSubObject(docCodeHidden)
        ' Continues the run: 569 plus 358 gives 927, the offset of the next slice.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(569, 358, True))
        commonMedText = Me.__BuildControltxtCommonMed()
        parser.AddParsedSubObject(commonMedText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        commonMedCodeHidden = Me.__BuildControlhidCommnmedCode()
        parser.AddParsedSubObject(commonMedCodeHidden)
        ' Last slice of the run: 927 plus 480 ends at 1407. Shifting any offset or length here
        ' would cut or repeat markup between the controls.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(927, 480, True))
        adviceLabelDiv = Me.__BuildControlAdviceDuschargeLabel()
        parser.AddParsedSubObject(adviceLabelDiv)
        ' Closes the div and cell left open by the markup before the advice label, then opens the
        ' cell that holds the checkbox wrapper.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                   " & vbCrLf & "                   "))
        adviceCheckBoxDiv = Me.__BuildControlAdviceDuschargecheckbox()
        parser.AddParsedSubObject(adviceCheckBoxDiv)
        ' Closes the row and the table opened by the first literal in this method.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                    </td>" & vbCrLf & "                    " & vbCrLf & "                    </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As ListItem
        Dim item As New ListItem()
        ' The posted and selected value is "L", not the display text "Low". Server code comparing
        ' the selection must use these one-letter values.
        item.Value = "L"
        item.Text = "Low"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As ListItem
        Dim item As New ListItem()
        ' "H" is the value posted for the "High" item.
        item.Value = "H"
        item.Text = "High"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
        ' Low is added before High. When no item is selected explicitly, a DropDownList renders
        ' its first item as selected, so Low is the default.
        Dim lowItem As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(lowItem)
        Dim highItem As ListItem = Me.__BuildControl__control6()
        __ctrl.Add(highItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDdlPrioriytStat() As DropDownList
        Dim ctrl As New DropDownList()
        DdlPrioriytStat = ctrl
        ' The skin is applied before the explicit CssClass, TabIndex and style below, so those
        ' assignments override any matching skin values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DdlPrioriytStat"
        ' Two class names separated by a space, both applied to the rendered select element.
        ctrl.CssClass = "input_allocate Mandatory"
        ctrl.TabIndex = 3
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:95%;margin-left:-2px")
        ' Items are added through the list's Items collection after the ID is set, giving the two
        ' choices Low and High.
        Me.__BuildControl__control4(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_ReqDate() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        div_ReqDate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "div_ReqDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        ' Overrides the border the bedshift_popup_txt2 class may give, and narrows this div to 70%
        ' of its cell.
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;width:70%")
        Dim priorityList As DropDownList
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ' The priority list is the only server control inside this div, so the div and the list
        ' render together.
        priorityList = Me.__BuildControlDdlPrioriytStat()
        parser.AddParsedSubObject(priorityList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As ListItem
        Dim item As New ListItem()
        ' No Value is set. ListItem returns its Text when Value is unset, so this item's value is
        ' the text "--Select--" itself.
        item.Text = "--Select--"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As ListItemCollection)
        ' Fills the given collection with this single placeholder item and adds nothing else.
        Dim selectItem As ListItem = Me.__BuildControl__control8()
        __ctrl.Add(selectItem)
    End Sub

End Class
End Namespace
