' Builds the medicine request page's control tree and renders it. FrameworkInitialize first points
' the page at its string resource, then __BuildControlTree builds one form. The form holds a
' ScriptManager, a progress indicator, a hidden reason dialog, hidden state fields and an
' UpdatePanel. The panel's content template lays out the header fields, two repeaters and the
' action buttons. Each builder stores its new control in the matching page field before returning
' it, and the order of the AddParsedSubObject calls sets the render order. The page renders
' through __Render__control1, which writes resource markup and script with request values spliced
' into script literals, then the form, then the closing tags.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
Partial Public Class ns_medicinerequest_aspx
    Inherits Global.NS_MedicineRequest


    ''' <summary>
    ''' Item template of RptItemDetails, run once for each bound item into that item's container.
    ''' Data-bound literals alternate with hidden inputs, three image buttons and a nested repeater.
    ''' The DataBoundLiteralControl pieces get their text when the item is data bound. The add order
    ''' below is the render order, so moving a call moves that control in the emitted row markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control75(ByVal __ctrl As Control)
        Dim literal76 As DataBoundLiteralControl = __BuildControl__control76()
        Dim hidden85, hidden86, hidden87 As HtmlInputHidden
        Dim literal88 As DataBoundLiteralControl
        Dim imageButton89, imageButton90, imageButton91 As ImageButton
        Dim literal92 As DataBoundLiteralControl
        Dim repeater93 As Repeater
        Dim hidden77 As HtmlInputHidden
        Dim literal78 As DataBoundLiteralControl
        Dim hidden79 As HtmlInputHidden
        Dim literal80 As DataBoundLiteralControl
        Dim hidden81, hidden82, hidden83 As HtmlInputHidden
        Dim literal84 As DataBoundLiteralControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal76)
        hidden77 = __BuildControl__control77()
        parser.AddParsedSubObject(hidden77)
        literal78 = __BuildControl__control78()
        parser.AddParsedSubObject(literal78)
        hidden79 = __BuildControl__control79()
        parser.AddParsedSubObject(hidden79)
        literal80 = __BuildControl__control80()
        parser.AddParsedSubObject(literal80)
        hidden81 = __BuildControl__control81()
        parser.AddParsedSubObject(hidden81)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidden82 = __BuildControl__control82()
        parser.AddParsedSubObject(hidden82)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidden83 = __BuildControl__control83()
        parser.AddParsedSubObject(hidden83)
        literal84 = __BuildControl__control84()
        parser.AddParsedSubObject(literal84)
        hidden85 = __BuildControl__control85()
        parser.AddParsedSubObject(hidden85)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidden86 = __BuildControl__control86()
        parser.AddParsedSubObject(hidden86)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        hidden87 = __BuildControl__control87()
        parser.AddParsedSubObject(hidden87)
        literal88 = __BuildControl__control88()
        parser.AddParsedSubObject(literal88)
        imageButton89 = __BuildControl__control89()
        parser.AddParsedSubObject(imageButton89)
        ' Closes the cell holding the first image button and opens a narrow 5% cell, so the first
        ' two buttons each sit in their own table cell.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 5%;white-space:initial;line-height:7px"">" & vbCrLf & "                                    "))
        imageButton90 = __BuildControl__control90()
        parser.AddParsedSubObject(imageButton90)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>     " & vbCrLf & "                                                        " & vbCrLf & "                                 "))
        imageButton91 = __BuildControl__control91()
        parser.AddParsedSubObject(imageButton91)
        literal92 = __BuildControl__control92()
        parser.AddParsedSubObject(literal92)
        ' The nested repeater is built inside each item, so its rows belong to the current item's
        ' container rather than to the page.
        repeater93 = __BuildControl__control93()
        parser.AddParsedSubObject(repeater93)
        ' Closes the div, cell and row for this item, so every data item renders as one table row.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                  </div>" & vbCrLf & "                              </td>" & vbCrLf & "                              </tr>" & vbCrLf & "                        "))
    End Sub

    ''' <summary>
    ''' Footer template of RptItemDetails; it emits only the closing tbody and table tags after the
    ''' last item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control112(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      </tbody>" & vbCrLf & "                            </table>" & vbCrLf & "                        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptItemDetails() As Repeater
        Dim newControl As Repeater = New Repeater()
        ' The page field is set before the template and property setup, so server code reaches
        ' this same instance through RptItemDetails.
        RptItemDetails = newControl
        newControl.TemplateControl = Me
        newControl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control74))
        newControl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control75))
        newControl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control112))
        newControl.ID = "RptItemDetails"
        ' Starts hidden, and the repeater renders nothing, header and footer included, until
        ' server code sets Visible to True.
        newControl.Visible = False
        Return newControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnView() As Button
        Dim newControl As Button = New Button()
        btnView = newControl
        newControl.TemplateControl = Me
        ' The skin is applied before the property assignments that follow, so Text, CssClass,
        ' Style and TabIndex set here override any skin values.
        newControl.ApplyStyleSheetSkin(Me)
        newControl.ID = "btnView"
        newControl.Text = "View Previous"
        newControl.CssClass = "NewButton"
        DirectCast(newControl, IAttributeAccessor).SetAttribute("Style", " height: 30px; width: 100px;")
        ' Tab order puts btnView (9) before btSave (10).
        newControl.TabIndex = 9
        Return newControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As Button
        Dim newControl As Button = New Button()
        btSave = newControl
        newControl.TemplateControl = Me
        newControl.ApplyStyleSheetSkin(Me)
        newControl.ID = "btSave"
        newControl.Text = "Save[Alt+S]"
        newControl.CssClass = "NewButton"
        DirectCast(newControl, IAttributeAccessor).SetAttribute("Style", vbCrLf & "                        height: 30px; width: 100px;")
        ' With UseSubmitBehavior off, the button renders as type="button" and posts back through
        ' client script, so pressing Enter in a field does not submit through it.
        newControl.UseSubmitBehavior = False
        newControl.TabIndex = 10
        Return newControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtndummy() As Button
        Dim newControl As Button = New Button()
        btndummy = newControl
        newControl.TemplateControl = Me
        newControl.ApplyStyleSheetSkin(Me)
        newControl.ID = "btndummy"
        newControl.Text = "Dummy"
        newControl.CssClass = "NewButton"
        ' Rendered and posted like the other buttons but hidden by the inline display:none, and no
        ' TabIndex is set for it.
        DirectCast(newControl, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 100px;display:none;")
        Return newControl
    End Function

    ''' <summary>
    ''' Content template of UpdatePanel1. Every control it adds sits inside the panel, so a partial
    ''' postback re-renders all of them. Static markup around the controls comes either from inline
    ''' literals or from slices of the page's string resource.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim patientOutContainer As HtmlGenericControl
        Dim commonMedList As DropDownList
        Dim changedHidden, modeHidden, prevReqNoHidden, erxHidden, billedHidden, editHidden As HtmlInputHidden
        Dim addItemsRepeater, itemDetailsRepeater As Repeater
        Dim viewButton As Button
        Dim topDiv As HtmlGenericControl
        Dim saveButton, dummyButton As Button
        Dim reqDateDiv As HtmlGenericControl
        Dim pharmacyList As DropDownList
        Dim paymentModeTextDiv As HtmlGenericControl
        Dim paymentModeHidden, blockIPCreditHidden As HtmlInputHidden
        Dim paymentModeValueDiv As HtmlGenericControl
        Dim remarksArea As HtmlTextArea
        Dim parser As IParserAccessor = __ctrl
        ' The arguments are offset and length into the string resource set in FrameworkInitialize;
        ' if that pointer were not set first, these literals could not be created.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10685, 361, True))
        patientOutContainer = __BuildControlPatinetoutcontainer()
        parser.AddParsedSubObject(patientOutContainer)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "          " & vbCrLf & "      " & vbCrLf & "      " & vbCrLf & "            <div id=""Outer"" class=""LGBorder"" style=""margin-top: 1px;box-sizing: border-box;width: 100%;padding: 10px;color: Black;"">" & vbCrLf & vbCrLf & "            " & vbCrLf & "                "))
        topDiv = __BuildControldivtop()
        parser.AddParsedSubObject(topDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11046, 292, True))
        reqDateDiv = __BuildControldiv_ReqDate()
        parser.AddParsedSubObject(reqDateDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11338, 317, True))
        pharmacyList = __BuildControlDdlPharmasy()
        parser.AddParsedSubObject(pharmacyList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   " & vbCrLf & "                   " & vbCrLf & "                  </td>" & vbCrLf & "                  </tr>" & vbCrLf & "                  <tr>" & vbCrLf & "                  <td style=""width:34%"">" & vbCrLf & "                    "))
        paymentModeTextDiv = __BuildControldivpaymentmodetxt()
        parser.AddParsedSubObject(paymentModeTextDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                    "))
        ' Both hidden fields sit between the payment mode text and value divs, inside the panel,
        ' so any server-side change to them reaches the browser on the next partial update.
        paymentModeHidden = __BuildControlhdnPaymentMode()
        parser.AddParsedSubObject(paymentModeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        blockIPCreditHidden = __BuildControlhdnBlockIPCredit()
        parser.AddParsedSubObject(blockIPCreditHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        paymentModeValueDiv = __BuildControldivpaymentmodeval()
        parser.AddParsedSubObject(paymentModeValueDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11655, 497, True))
        remarksArea = __BuildControltxtremarks()
        parser.AddParsedSubObject(remarksArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12152, 488, True))
        commonMedList = __BuildControlDdlCommnMed()
        parser.AddParsedSubObject(commonMedList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                   </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & "              " & vbCrLf & "                "))
        ' These six hidden fields are inside the panel, unlike the hidden fields built in
        ' __BuildControlMedicineRequest. Their rendered values are therefore refreshed by
        ' asynchronous postbacks.
        changedHidden = __BuildControlhdnChanged()
        parser.AddParsedSubObject(changedHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        modeHidden = __BuildControlhdnMode()
        parser.AddParsedSubObject(modeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        prevReqNoHidden = __BuildControlHidPrevReqNo()
        parser.AddParsedSubObject(prevReqNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        erxHidden = __BuildControlhdnErx()
        parser.AddParsedSubObject(erxHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        billedHidden = __BuildControlhdnBilled()
        parser.AddParsedSubObject(billedHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        editHidden = __BuildControlhdnedit()
        parser.AddParsedSubObject(editHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               " & vbCrLf & "               <div style=""width:100%;margin-top:5px; box-sizing: border-box;padding:5px;"" id=""divProcdata""  >" & vbCrLf & "                "))
        ' Both repeaters sit in the divProcdata block; RptAddItems comes first, then
        ' RptItemDetails.
        addItemsRepeater = __BuildControlRptAddItems()
        parser.AddParsedSubObject(addItemsRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
        itemDetailsRepeater = __BuildControlRptItemDetails()
        parser.AddParsedSubObject(itemDetailsRepeater)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12640, 706, True))
        viewButton = __BuildControlbtnView()
        parser.AddParsedSubObject(viewButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                    "))
        saveButton = __BuildControlbtSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13346, 383, True))
        dummyButton = __BuildControlbtndummy()
        parser.AddParsedSubObject(dummyButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "                </div>" & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim newControl As UpdatePanel = New UpdatePanel()
        UpdatePanel1 = newControl
        ' UpdateMode and ChildrenAsTriggers keep their defaults, Always and True. The panel
        ' refreshes on every asynchronous postback, and postbacks from controls inside it run
        ' asynchronously.
        newControl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
        newControl.ID = "UpdatePanel1"
        Return newControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlMedicineRequest() As HtmlForm
        Dim newControl As HtmlForm = New HtmlForm()
        MedicineRequest = newControl
        newControl.ID = "MedicineRequest"
        Dim scriptManager As ScriptManager
        Dim deleteHidden, looseQtyOnlyHidden As HtmlInputHidden
        Dim updatePanel As UpdatePanel
        Dim loadMessageProgress As UpdateProgress
        Dim reasonArea As HtmlTextArea
        Dim submitInput As HtmlInputSubmit
        Dim reasonHidden, entryFromHidden, scCodeHidden, inSSlnoHidden, hasRemoveHidden As HtmlInputHidden
        Dim parser As IParserAccessor = newControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' The ScriptManager is added before the UpdateProgress and UpdatePanel, because those
        ' controls require a ScriptManager that appears earlier in the page.
        scriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "        "))
        loadMessageProgress = __BuildControldivLoadMessage()
        parser.AddParsedSubObject(loadMessageProgress)
        ' divMessage and reasondialog start with display:none in the markup, so they only appear
        ' when client script shows them.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "        </div>" & vbCrLf & vbCrLf & "          <div id=""reasondialog"" style=""display:none;"">" & vbCrLf & "                "))
        reasonArea = __BuildControlreasontxt()
        parser.AddParsedSubObject(reasonArea)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                "))
        submitInput = __BuildControlbtnSubmit()
        parser.AddParsedSubObject(submitInput)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div> " & vbCrLf & "                "))
        ' These hidden fields are outside UpdatePanel1. A partial postback does not re-render
        ' them, so server-side changes made during an asynchronous postback do not reach the
        ' browser. Their values change there only through client script or a full postback.
        reasonHidden = __BuildControlhidreason()
        parser.AddParsedSubObject(reasonHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                "))
        entryFromHidden = __BuildControlhdnEntryFrom()
        parser.AddParsedSubObject(entryFromHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        scCodeHidden = __BuildControlhdnScCode()
        parser.AddParsedSubObject(scCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        inSSlnoHidden = __BuildControlhdnInSSlno()
        parser.AddParsedSubObject(inSSlnoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        hasRemoveHidden = __BuildControlhdnhasRemove()
        parser.AddParsedSubObject(hasRemoveHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        deleteHidden = __BuildControlhdnDelete()
        parser.AddParsedSubObject(deleteHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        looseQtyOnlyHidden = __BuildControlhdnLooseQtyOnly()
        parser.AddParsedSubObject(looseQtyOnlyHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        ' The update panel is the form's last control, after every hidden field it might read on
        ' the client.
        updatePanel = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  " & vbCrLf & "    <!--SummaryDiv""-->" & vbCrLf & "    "))
        Return newControl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As ns_medicinerequest_aspx)
        ' Set before any control is built. With it off, the page does not check postback arguments
        ' against values registered during rendering.
        __ctrl.EnableEventValidation = False
        ' Culture is initialized before the controls are created and configured.
        InitializeCulture()
        Dim form As HtmlForm = __BuildControlMedicineRequest()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(form)
        ' The page renders through __Render__control1 instead of rendering its child controls
        ' directly. Markup outside the form exists only in that method.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    ''' <summary>
    ''' Writes everything before and after the form. Resource slices alternate with request values
    ''' that are each passed through HttpUtility.JavaScriptStringEncode before being written between
    ''' quotes in client script. Request(...) searches the query string, form, cookies and server
    ''' variables in turn. A missing value encodes to an empty string, so the script then compares
    ''' or concatenates ''.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 13729, 2227, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Remarks")))
        Me.WriteUTF8ResourceString(__w, 15956, 1139, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Remarks")))
        Me.WriteUTF8ResourceString(__w, 17095, 3556, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("LooseStatus")))
        Me.WriteUTF8ResourceString(__w, 20651, 1859, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 22510, 5379, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' Continues the client script URL after the DoCode value. It appends the pharmacy code,
        ' the upper-cased current word through escape(), the generic code read from
        ' RptAddItems_hidFootGenericCode and HideNonSaleItem=True. It then reopens a single-quoted
        ' literal for the LooseStatus value written next.
        __w.Write("' + ""&PharmCode="" + PharmacyCode + ""&searchval="" + escape(sCurWord.toUpperCase()) + ""&GenCode="" + $(""#RptAddItems_hidFootGenericCode"").val() + ""&HideNonSaleItem=True"" + ""&LooseStatus="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("LooseStatus")))
        Me.WriteUTF8ResourceString(__w, 27889, 15445, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' Closes the CallFrom comparison: when the value is exactly PMR, elements with class pmr
        ' are shown, .col cells get colspan 5 and .reqpmr is hidden. The text then opens RmrkSow,
        ' whose condition compares the encoded Remarks value written next.
        __w.Write("' == ""PMR"") {" & vbCrLf & "              " & vbCrLf & "                $('.pmr').show();" & vbCrLf & "                $('.col').attr('colspan', 5);" & vbCrLf & "                $('.reqpmr').hide();" & vbCrLf & "            }" & vbCrLf & "        }" & vbCrLf & "        function RmrkSow() {" & vbCrLf & "            if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Remarks")))
        Me.WriteUTF8ResourceString(__w, 43334, 3092, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("LooseStatus")))
        Me.WriteUTF8ResourceString(__w, 46426, 2422, True)
        ' Controls(0) is the form, because __BuildControlTree adds only the form to the page. The
        ' form and everything inside it, update panel included, render at this point.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer must be set before __BuildControlTree, because the resource-based
        ' literals read their markup from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        ' Runs after the tree is built. Later reads of the request collections, including the
        ' Request(...) calls during rendering, are validated and throw on input that request
        ' validation rejects.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant that the page framework uses to identify this page type, for
        ' example when checking view state.
        Return 93550801
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Passes straight through; the whole page lifecycle, including FrameworkInitialize and
        ' rendering, runs in the base implementation.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
