Imports System
Imports System.Collections
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Data.SqlClient
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports System.Collections.Generic


Partial Public Class NS_MedicineRequest
    Inherits System.Web.UI.Page
    Dim _DtDoct As New DataTable
    ''' <summary>
    ''' Holds whichever pharmacy table was fetched last. LoadPharmacy and FillRpt_pharmacy each
    ''' overwrite it, so once FillRpt_pharmacy has run it holds the full GetAllPharmacies list, even
    ''' in the CA flow where the header dropdown was bound to a narrower list.
    ''' </summary>
    Dim _DtPharmacy As New DataTable
    ''' <summary>
    ''' Template package list that LoadCommonMed binds into DdlCommnMed. It is filled only on the
    ''' first request, because Page_Load calls LoadCommonMed only when the page is not a postback.
    ''' </summary>
    Dim _DtCommonMed As New DataTable
    ''' <summary>
    ''' Page-wide helper. RunScript queues client script, AddToLogFile records caught exceptions,
    ''' and ConvertToDate and GetDateString handle the date formats. Several methods below create
    ''' their own local GenFunction instead of using this one.
    ''' </summary>
    Dim _genfun As New GenFunction
    ''' <summary>
    ''' Assigned from HospitalSettingsDto.HospitalDecimal on every request in Page_Load, together
    ''' with ADecimal.
    ''' </summary>
    Dim decimalCount As Decimal
    ''' <summary>
    ''' Number of decimal places that FillRepeater passes to FormatNumber for a saved request's
    ''' footer total. Page_Load assigns it before any event handler runs, so it is current on every
    ''' postback.
    ''' </summary>
    Public ADecimal As Integer

    ''' <summary>
    ''' Fills the patient header and chooses the payment mode. Page_Load calls it with no arguments,
    ''' and so does SaveMedicineRequest after each save. RptItemDetails "ViewRow" passes the saved
    ''' request's number, pharmacy, doctor, priority, discharge-advice flag and pay mode so the
    ''' header shows that request. With the default arguments Div_Med_Req_No ends up empty, and
    ''' SaveMedicineRequest reads that as a new request.
    ''' </summary>
    Private Sub LoadInPatientInfo(Optional ByVal ReqNo As String = "", Optional ByVal PharmacyCode As String = "", Optional ByVal DocCode As String = "", _
                                  Optional ByVal DPriority As String = "", Optional ByVal DAdvice As String = "", Optional ByVal DocName As String = "", _
                                  Optional ByVal PayMode As String = "")
        Try
            Dim InPatientBLLObj As New InPatientBLL
            Dim CareDeskBLLObj As New CareDeskBLL
            Dim PatientDt As New DataTable
            Dim objmedrequest As New IPMedicineRequestBLL
            Dim DT_PayMode As New DataTable
            Dim dtVisitDate As Date
            Dim PhHospitalCode As String
            Dim IsBlockIpCredit As Boolean = False

            ' VisitDate is parsed with the dd/MM/yyyy pattern. When it is absent the current time
            ' is used. The date only matters in the CA branch, where it selects the visit for
            ' GetPatientDetails.
            If Not IsNothing(Request("VisitDate")) Then
                _genfun.ConvertToDate(Request("VisitDate"), dtVisitDate, "dd/MM/yyyy")
            Else
                dtVisitDate = DateTime.Now
            End If
            Dim PtNumber = Request("Pt_No")
            Dim DoCode = Request("DoCode")

            ' Page_Load has already normalised hdnEntryFrom, so "CD" entries also arrive here as
            ' "CA". The non-CA path needs IpNo in the query string; if it is absent, ToString
            ' throws and the catch at the end only logs the error. The CA path loads by patient
            ' number and visit date, and it hides the inpatient container and blanks the IP and
            ' nursing-station labels.
            If hdnEntryFrom.Value <> "CA" Then
                PatientDt = InPatientBLLObj.GetInPatientInfo(Request.QueryString("IpNo").ToString)
                divLbl_NursingStation.InnerText = PatientDt.Rows(0)("NursingStation")
                divLbl_RoomType.InnerText = PatientDt.Rows(0)("RoomType")
                ' RMC_DESC may be null. In that case the room label is set to empty, so a value
                ' shown for an earlier patient is not left behind.
                If Not IsDBNull(PatientDt.Rows(0)("RMC_DESC")) Then
                    PhHospitalCode = PatientDt.Rows(0)("RMC_DESC")
                    Div_Room.InnerText = PhHospitalCode
                Else
                    Div_Room.InnerText = ""
                End If
                ' A "Y" in BLOCKIPCREDITPH sets both the local flag, used by the payment-mode
                ' branches below, and hdnBlockIPCredit. The hidden field is what Page_Load checks
                ' later to keep the payment dropdown disabled. Nothing in this method sets the
                ' hidden field back to another value.
                If Not IsDBNull(PatientDt.Rows(0)("BLOCKIPCREDITPH")) Then
                    If (PatientDt.Rows(0)("BLOCKIPCREDITPH") = "Y") Then
                        IsBlockIpCredit = True
                        hdnBlockIPCredit.Value = "Y"
                    Else
                        IsBlockIpCredit = False
                    End If
                End If
                divLbl_BedNo.InnerText = PatientDt.Rows(0)("BedNo")
                divLbl_IpNo.InnerText = Request.QueryString("IpNo").ToString
                ' AdmitDate is shown with a 12-hour clock and an AM/PM marker, for example
                ' 05/03/2021 02:15:00 PM.
                divLbl_AdmitDate.InnerText = _genfun.GetDateString(PatientDt.Rows(0)("AdmitDate"), "dd/MM/yyyy hh:mm:ss tt")
                ' Service code and insurance serial number are kept in hidden fields for the
                ' client side. Only the non-CA path fills them.
                hdnScCode.Value = PatientDt.Rows(0)("ScCode").ToString
                hdnInSSlno.Value = PatientDt.Rows(0)("InsuranceSlno").ToString
            Else
                PatientDt = CareDeskBLLObj.GetPatientDetails(PtNumber, dtVisitDate)
                Patinetoutcontainer.Visible = False
                divLbl_IpNo.InnerText = ""
                divLbl_NursingStation.InnerText = ""
            End If


            ' The payment mode is shown and decided only when Cmodule is "NS". The order of
            ' precedence is: an explicit PayMode argument, then a DfltPayMode request value, then
            ' a lookup through GetPaymentMode, then the patient row's PTC_TYPE. The dropdown and
            ' hdnPaymentMode always receive the same code.
            If Request("Cmodule") = "NS" Then
                divpaymentmodetxt.Visible = True
                divpaymentmodeval.Visible = True
                ' An explicit PayMode, such as one restored from a saved request, is applied
                ' exactly as given. The blocked-credit override is not applied to it.
                If Not PayMode = "" Then
                    Ddlpaymentmode.SelectedValue = PayMode
                    hdnPaymentMode.Value = PayMode
                ElseIf (Not Request("DfltPayMode") = "" Or Not Request("DfltPayMode") = Nothing) Then
                    Ddlpaymentmode.SelectedValue = Request("DfltPayMode").Trim
                    hdnPaymentMode.Value = Request("DfltPayMode").Trim

                    ' When credit is blocked, a supplied default is replaced by "C" and the
                    ' dropdown is locked. Example: DfltPayMode "I" with BLOCKIPCREDITPH "Y" ends
                    ' as "C", disabled.
                    If (IsBlockIpCredit = True) Then
                        Ddlpaymentmode.Enabled = False
                        Ddlpaymentmode.SelectedValue = "C"
                        hdnPaymentMode.Value = "C"
                        hdnBlockIPCredit.Value = "Y"
                    End If
                Else
                    ' With no explicit or default mode, the code starts from "I" and then asks
                    ' GetPaymentMode by patient number. A stored "C" always wins. Any other stored
                    ' value gives "C" if credit is blocked and "I" otherwise. A null value jumps
                    ' to the PTC_TYPE rules, and so does an empty result through the Else.
                    Ddlpaymentmode.SelectedValue = "I"
                    hdnPaymentMode.Value = "I"
                    DT_PayMode = objmedrequest.GetPaymentMode(PtNumber)
                    If DT_PayMode.Rows.Count > 0 Then
                        If Not IsDBNull(DT_PayMode.Rows(0)("ptc_phip_paytype")) Then
                            If (DT_PayMode.Rows(0)("ptc_phip_paytype") = "C") Then
                                Ddlpaymentmode.SelectedValue = "C"
                                hdnPaymentMode.Value = "C"
                            Else
                                If (IsBlockIpCredit = True) Then
                                    Ddlpaymentmode.Enabled = False
                                    Ddlpaymentmode.SelectedValue = "C"
                                    hdnPaymentMode.Value = "C"
                                    hdnBlockIPCredit.Value = "Y"
                                Else
                                    Ddlpaymentmode.SelectedValue = "I"
                                    hdnPaymentMode.Value = "I"
                                End If
                            End If
                        Else
                            ' Jumps into the PTC_TYPE decision so that a null stored pay type and
                            ' a missing row share the same fallback rules.
                            GoTo bottomPayMnthod
                        End If
                    Else
' PTC_TYPE "C" gives "C". "R" or "M" give "I" whether or not credit is blocked. Any other value,
' or null, gives "C" and locks the dropdown when blocked, otherwise "I". Example: blocked patient
' with PTC_TYPE "M" gets "I" here, and only Page_Load's later check of hdnBlockIPCredit can
' disable the dropdown.
bottomPayMnthod:        If Not IsDBNull(PatientDt.Rows(0)("PTC_TYPE")) Then
                            If PatientDt.Rows(0)("PTC_TYPE") = "C" Then
                                Ddlpaymentmode.SelectedValue = "C"
                                hdnPaymentMode.Value = "C"
                            ElseIf PatientDt.Rows(0)("PTC_TYPE") = "R" Or PatientDt.Rows(0)("PTC_TYPE") = "M" Then
                                Ddlpaymentmode.SelectedValue = "I"
                                hdnPaymentMode.Value = "I"
                            Else
                                If (IsBlockIpCredit = True) Then
                                    Ddlpaymentmode.Enabled = False
                                    Ddlpaymentmode.SelectedValue = "C"
                                    hdnPaymentMode.Value = "C"
                                    hdnBlockIPCredit.Value = "Y"
                                Else
                                    Ddlpaymentmode.SelectedValue = "I"
                                    hdnPaymentMode.Value = "I"
                                End If
                            End If
                        Else
                            If (IsBlockIpCredit = True) Then
                                Ddlpaymentmode.Enabled = False
                                Ddlpaymentmode.SelectedValue = "C"
                                hdnPaymentMode.Value = "C"
                                hdnBlockIPCredit.Value = "Y"
                            Else
                                Ddlpaymentmode.SelectedValue = "I"
                                hdnPaymentMode.Value = "I"
                            End If
                        End If
                    End If
                End If
            Else
                ' Outside the NS module the payment-mode row is hidden. hdnPaymentMode keeps
                ' whatever value it already had.
                divpaymentmodetxt.Visible = False
                divpaymentmodeval.Visible = False
            End If

            ' Builds the gender/age suffix and skips each null age part. Example: Gender "F",
            ' YearAge 34, MonthAge 2, DayAge null gives "<span>F/ 34Y 2M </span>".
            divLbl_pId.InnerText = Request.QueryString("Pt_No").ToString
            Dim PatTmpVal As String = "<span>"
            PatTmpVal = PatTmpVal & (PatientDt.Rows(0)("Gender") + "/ ")

            If Not IsDBNull(PatientDt.Rows(0)("YearAge")) Then
                PatTmpVal = PatTmpVal + PatientDt.Rows(0)("YearAge").ToString + "Y "
            End If
            If Not IsDBNull(PatientDt.Rows(0)("MonthAge")) Then
                PatTmpVal = PatTmpVal + PatientDt.Rows(0)("MonthAge").ToString + "M "
            End If
            If Not IsDBNull(PatientDt.Rows(0)("DayAge")) Then
                PatTmpVal = PatTmpVal + PatientDt.Rows(0)("DayAge").ToString + "D"
            End If
            PatTmpVal = PatTmpVal + "</span>"
            ' The two sources name the patient column differently: PatientName for inpatients and
            ' PTC_PTNAME for the care-desk record. The name is HtmlEncoded because it goes into
            ' InnerHtml next to the span markup.
            If hdnEntryFrom.Value <> "CA" Then
                divLbl_PatientName.InnerHtml = HttpUtility.HtmlEncode(PatientDt.Rows(0)("PatientName")) & ",    " & PatTmpVal
            Else
                divLbl_PatientName.InnerHtml = HttpUtility.HtmlEncode(PatientDt.Rows(0)("PTC_PTNAME")) & ",    " & PatTmpVal
            End If
            Dim strReqNo As String = ""

            ' The remaining arguments restore a saved request's header. Each is applied only when
            ' non-empty, so a default call leaves the doctor, pharmacy, priority and
            ' discharge-advice controls as they were.
            If DocCode <> "" Then
                HidDocCode.Value = DocCode.ToString
                txtDocName.Value = DocName.ToString
            End If
            ' hidPrevSlno keeps the number of the request being viewed. strReqNo feeds
            ' Div_Med_Req_No below and stays empty when no ReqNo is given.
            If ReqNo <> "" Then
                strReqNo = ReqNo
                hidPrevSlno.Value = ReqNo
            End If
            If PharmacyCode <> "" Then
                Dim ddlItem As ListItem
                ddlItem = DdlPharmasy.Items.FindByValue(PharmacyCode.ToString)
                ' FindByValue guards the assignment because setting SelectedValue to a value
                ' absent from a bound DropDownList raises ArgumentOutOfRangeException. A pharmacy
                ' no longer in the list simply leaves the current selection.
                If Not ddlItem Is Nothing Then DdlPharmasy.SelectedValue = PharmacyCode.ToString

            End If
            If DPriority <> "" Then
                DdlPrioriytStat.SelectedValue = DPriority.ToString
            End If
            If DAdvice <> "" Then
                ' Only "Y" ticks the discharge-advice box. Any other non-empty value unticks it.
                If DAdvice = "Y" Then
                    chkadvondis.Checked = True
                Else
                    chkadvondis.Checked = False
                End If

            End If
            ' Empty unless ReqNo was passed. SaveMedicineRequest treats an empty value as a new
            ' request and asks GetMedRequestNumber for a number.
            Div_Med_Req_No.InnerText = strReqNo.ToString

        Catch ex As Exception
            ' Every failure ends here: an empty patient table where Rows(0) throws, an absent IpNo
            ' or Pt_No, or a bad SelectedValue. The error is logged with the raw URL and
            ' swallowed, so labels set before the failure keep their new values and the rest keep
            ' their old ones.
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the header pharmacy dropdown. Outside CA it lists all pharmacies and preselects the
    ''' nurse station's DefaultPhCode. In CA, counters with CAC_REQUIREDMULTIPHARMREQ "Y" get the
    ''' CASettings list with the pharmacy of CAMedReqToOuCode preselected. Other counters get only
    ''' the pharmacies of that outlet code. The "--Select--" prompt with value "0" is added only
    ''' when there is more than one pharmacy, so a single pharmacy is selected automatically.
    ''' </summary>
    Public Sub LoadPharmacy()
        Try
            Dim InPatientBLLObj As New InPatientBLL
            Dim PharamacyBLLObj As New PharmacyBLL
            Dim dtOuCode As New DataTable
            Dim dt As New DataTable
            Dim ocbll As New CASettingsBLL
            If hdnEntryFrom.Value <> "CA" Then
                _DtPharmacy = InPatientBLLObj.GetAllPharmacies()
                DdlPharmasy.DataSource = _DtPharmacy
                DdlPharmasy.DataTextField = "PHC_NAME"
                DdlPharmasy.DataValueField = "PH_CODE"
                DdlPharmasy.DataBind()
                ' With one row there is no prompt, so SelectedValue is that pharmacy and
                ' SaveMedicineRequest's "0" check passes without user action.
                If _DtPharmacy.Rows.Count > 1 Then
                    DdlPharmasy.Items.Insert(0, New ListItem("--Select--", "0"))
                End If
                Dim objnurseparam As New NurseStationDto
                Dim objNurseBLL As New NurseStationBLL
                ' The nurse parameters are keyed by the session OutletCode. An empty DefaultPhCode
                ' leaves the prompt or the first pharmacy selected.
                objnurseparam = objNurseBLL.GetNurseParam(Session("OutletCode"))

                If objnurseparam.DefaultPhCode <> "" Then
                    Dim ddlItem As ListItem
                    ddlItem = DdlPharmasy.Items.FindByValue(objnurseparam.DefaultPhCode)
                    If Not ddlItem Is Nothing Then DdlPharmasy.SelectedValue = objnurseparam.DefaultPhCode
                End If
            Else
                ' Counter parameters are read by the session CACounterCode. When the row exists
                ' but CAC_REQUIREDMULTIPHARMREQ is null, neither inner branch runs and the
                ' dropdown stays unbound.
                dt = ocbll.LoadParameters(Session("CACounterCode"))
                If dt.Rows.Count > 0 Then
                    If Not IsDBNull(dt.Rows(0)("CAC_REQUIREDMULTIPHARMREQ")) Then
                        If (dt.Rows(0)("CAC_REQUIREDMULTIPHARMREQ") = "Y") Then
                            ' Session("CAMedReqToOuCode") must be set before this page is used in
                            ' CA mode. Otherwise ToString on Nothing throws and the catch only
                            ' logs it.
                            Dim CaOuCode = Session("CAMedReqToOuCode").ToString
                            _DtPharmacy = ocbll.LoadPharmacy("", "Y")
                            DdlPharmasy.DataSource = _DtPharmacy
                            DdlPharmasy.DataTextField = "PHC_NAME"
                            DdlPharmasy.DataValueField = "PH_CODE"
                            DdlPharmasy.DataBind()
                            If _DtPharmacy.Rows.Count > 1 Then
                                DdlPharmasy.Items.Insert(0, New ListItem("--Select--", "0"))
                            End If

                            ' Uses the first pharmacy mapped to the outlet as the default
                            ' selection inside the wider multi-pharmacy list.
                            dtOuCode = PharamacyBLLObj.GetPharmacyByOuCode(CaOuCode)
                            If dtOuCode.Rows.Count > 0 Then
                                If Not IsDBNull(dtOuCode.Rows(0)("PH_CODE").ToString) Then
                                    DdlPharmasy.SelectedValue = dtOuCode.Rows(0)("PH_CODE").ToString
                                End If
                            End If
                        Else
                            ' Single-pharmacy counters see only the pharmacies mapped to the CA
                            ' outlet code, the same as the path taken when the counter has no
                            ' parameter row at all.
                            Dim CaOuCode = Session("CAMedReqToOuCode").ToString
                            _DtPharmacy = PharamacyBLLObj.GetPharmacyByOuCode(CaOuCode)
                            DdlPharmasy.DataSource = _DtPharmacy
                            DdlPharmasy.DataTextField = "PHC_NAME"
                            DdlPharmasy.DataValueField = "PH_CODE"
                            DdlPharmasy.DataBind()
                            If _DtPharmacy.Rows.Count > 1 Then
                                DdlPharmasy.Items.Insert(0, New ListItem("--Select--", "0"))
                            End If
                        End If
                    End If
                Else
                    Dim CaOuCode = Session("CAMedReqToOuCode").ToString
                    _DtPharmacy = PharamacyBLLObj.GetPharmacyByOuCode(CaOuCode)
                    DdlPharmasy.DataSource = _DtPharmacy
                    DdlPharmasy.DataTextField = "PHC_NAME"
                    DdlPharmasy.DataValueField = "PH_CODE"
                    DdlPharmasy.DataBind()
                    If _DtPharmacy.Rows.Count > 1 Then
                        DdlPharmasy.Items.Insert(0, New ListItem("--Select--", "0"))
                    End If
                End If
            End If

        Catch ex As Exception
            ' A local GenFunction is used here. Logging behaves the same as elsewhere, and the
            ' exception is swallowed.
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both repeaters. With a ReqNo, RptAddItems shows that request's non-cancelled lines
    ''' and a formatted footer total. Without one it is bound to an empty table so that only the
    ''' footer entry row renders. RptItemDetails then lists every earlier request for the IP number,
    ''' or for the patient and visit in CA mode, each with a nested repeater of lines and a computed
    ''' status. The footer pharmacy list is rebound because DataBind recreates the footer.
    ''' </summary>
    Private Sub FillRepeater(Optional ByVal ReqNo As String = "", Optional ByVal frmprevious As String = "")
        Dim MedicineRequestBLLObj As IPMedicineRequestBLL
        Dim dtAddItems As DataTable
        Dim dtCurrRecord As DataTable
        Dim GenFun As GenFunction
        Dim dtMedDetail As DataTable

        Dim dBill As Double
        Dim dReqNo As String
        Dim dReqDate As String
        Dim iRepSatg As Integer
        Dim rptMed As Repeater
        Dim drMed As DataRow
        Try
            MedicineRequestBLLObj = New IPMedicineRequestBLL
            dtAddItems = New DataTable
            dtMedDetail = New DataTable
            GenFun = New GenFunction

            dtAddItems.Columns.Add("Slno")
            dtAddItems.Columns.Add("Generic")
            dtAddItems.Columns.Add("GenericCode")
            dtAddItems.Columns.Add("Medicine")
            dtAddItems.Columns.Add("MedicineCode")
            dtAddItems.Columns.Add("PharmacyName")
            dtAddItems.Columns.Add("PharmacyCode")
            dtAddItems.Columns.Add("Qty")
            dtAddItems.Columns.Add("Amount")
            dtAddItems.Columns.Add("TotalAmount")
            dtAddItems.Columns.Add("UnitAmount")
            dtAddItems.Columns.Add("ItemSlno")
            dtAddItems.Columns.Add("BILLNO")
            dtAddItems.Columns.Add("Saved")
            dtAddItems.Columns.Add("Removed")
            dtAddItems.Columns.Add("Edited")
            dtAddItems.Columns.Add("Loose")
            dtAddItems.Columns.Add("BreakQTY")
            dtAddItems.Columns.Add("Breakable")
            dtAddItems.Columns.Add("MrpType")
            dtAddItems.Columns.Add("Strip")
            dtAddItems.Columns.Add("Pack")
            dtAddItems.Columns.Add("Canceled")
            If ReqNo <> "" Then
                ' The prebuilt table is replaced by whatever schema GetAllDataFromDetails returns.
                ' The added template column defaults to "0", so reopened saved lines count as
                ' manually added, and FillCommonMed will then refuse to load a template over them.
                dtAddItems = MedicineRequestBLLObj.GetAllDataFromDetails(ReqNo)
                Dim TemplateCol As New DataColumn("template", GetType(String))
                TemplateCol.DefaultValue = "0"
                dtAddItems.Columns.Add(TemplateCol)
            Else
                dtAddItems.Columns.Add("template")
            End If

            ' Select returns an array of DataRows. The repeater binds to that array, so cancelled
            ' lines never create items.
            RptAddItems.DataSource = dtAddItems.Select("Canceled='N'")
            RptAddItems.DataBind()
            EditDelRights()
            ' hdnhasRemove comes from Page_Load's ALLOWTODELETE check. Without that right, lines
            ' whose drc_module is "DS" or "PI" lose both their edit and delete buttons. With no
            ' ReqNo the repeater has no items, so drc_module, which only the loaded table has, is
            ' never read.
            If hdnhasRemove.Value = "N" Then
                For iRepSatg = 0 To RptAddItems.Items.Count - 1
                    If Not IsDBNull(dtAddItems.Rows(iRepSatg)("drc_module")) Then
                        If (dtAddItems.Rows(iRepSatg)("drc_module") = "DS" Or dtAddItems.Rows(iRepSatg)("drc_module") = "PI") Then

                            With RptAddItems
                                CType(.Items(iRepSatg).FindControl("imgEdit"), ImageButton).Visible = False
                                CType(.Items(iRepSatg).FindControl("imgDelete"), ImageButton).Visible = False
                            End With
                        End If
                    End If
                Next
            End If
            ' hdnDelete has just been set by EditDelRights from the MRCAN menu right. When it is
            ' "N", every line loses its delete button but keeps edit.
            If hdnDelete.Value = "N" Then
                For iRepSatg = 0 To RptAddItems.Items.Count - 1

                    With RptAddItems
                        CType(.Items(iRepSatg).FindControl("imgDelete"), ImageButton).Visible = False
                    End With
                Next
            End If
            ' Only a loaded request gets a computed total. Compute is guarded by the row count
            ' because SUM over no rows yields DBNull. Example: amounts 100 and 20.5 with ADecimal
            ' 2 show as "120.50". TriState.False in the parentheses position means negative totals
            ' use a minus sign.
            If ReqNo <> "" Then

                dBill = 0
                If (dtAddItems.Select("Canceled='N'").Count > 0) Then dBill = dtAddItems.Compute("SUM(Amount)", "Canceled='N'")
                ' After DataBind the footer is the repeater's last child control, and FindControl
                ' on its first child reaches the entry-row inputs. This pattern recurs throughout
                ' the page and works only once the repeater has been bound.
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("tdtotal"), System.Web.UI.HtmlControls.HtmlTableCell).InnerHtml = FormatNumber(Val(dBill), ADecimal, TriState.UseDefault, TriState.False, TriState.UseDefault)
                    RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()
                End With
            End If


            ' The hand-built columns are discarded when a BLL result replaces the table. The CA
            ' result gets an extra empty PaymentMode column added after loading.
            dtCurrRecord = New DataTable
            dtCurrRecord.Columns.Add("Slno")
            dtCurrRecord.Columns.Add("ReqNo")
            dtCurrRecord.Columns.Add("PharmacyName")
            dtCurrRecord.Columns.Add("PharmacyCode")
            dtCurrRecord.Columns.Add("DoctorName")
            dtCurrRecord.Columns.Add("DoctorCode")
            dtCurrRecord.Columns.Add("RequestDate")
            dtCurrRecord.Columns.Add("Priority")
            dtCurrRecord.Columns.Add("DisAdvice")
            If hdnEntryFrom.Value <> "CA" Then
                dtCurrRecord = MedicineRequestBLLObj.GetMedReqMasterDetailsByIpNo(Request("IpNo"))
            Else
                dtCurrRecord = MedicineRequestBLLObj.GetMedReqMasterDetailsByPntNoandVscSlNo(Request("Pt_No").ToString, Request("VisitNo").ToString, hdnEntryFrom.Value)
                dtCurrRecord.Columns.Add("PaymentMode")
            End If

            RptItemDetails.DataSource = dtCurrRecord
            RptItemDetails.DataBind()

            ' Opened from PMR, the header pharmacy is forced to the request's pharmacy and locked.
            ' The discharge-advice box is restored from the history row whose ReqNo matches; the
            ' number is quoted directly into the filter expression.
            If Request("CallFrom") = "PMR" Then
                DdlPharmasy.SelectedValue = MedicineRequestBLLObj.GetPharmacycode(ReqNo)
                DdlPharmasy.Enabled = False
                If dtCurrRecord.Select("ReqNo='" & ReqNo & "'").Count <> 0 Then
                    Dim dtdisadv As String = "N"
                    dtdisadv = dtCurrRecord.Select("ReqNo='" & ReqNo & "'")(0)("DisAdvice")
                    If dtdisadv <> "" Then
                        If dtdisadv = "Y" Then
                            chkadvondis.Checked = True
                        Else
                            chkadvondis.Checked = False
                        End If
                    End If

                End If
            End If
            ' Must follow RptAddItems.DataBind, because binding recreates the footer's pharmacy
            ' dropdown without items.
            FillRpt_pharmacy()
            ' Each history row carries its request number and date in hidden fields. They are used
            ' to fetch that request's lines and to stamp the date on every line, and a Status
            ' column is added for the nested repeater.
            For iRepSatg = 0 To RptItemDetails.Items.Count - 1
                dtMedDetail = New DataTable
                dReqNo = (CType(RptItemDetails.Items(iRepSatg).FindControl("hidReqNo"), HtmlInputHidden)).Value
                dReqDate = (CType(RptItemDetails.Items(iRepSatg).FindControl("hidReqdate"), HtmlInputHidden)).Value
                dtMedDetail = MedicineRequestBLLObj.GetAllDataFromDetails(dReqNo)
                rptMed = CType(RptItemDetails.Items(iRepSatg).FindControl("rptr_MedDetail"), Repeater)


                dtMedDetail.Columns.Add("ReqDate")
                dtMedDetail.Columns.Add("Status")
                For Each drMed In dtMedDetail.Rows
                    drMed("ReqDate") = dReqDate
                    ' Status is filled only when all six quantity columns are non-null; otherwise
                    ' it stays empty. The checks run in the order cancelled, billed, pending,
                    ' partial. Examples: Qty 10 with cancel 10 is Cancelled. Qty 10, sale 4,
                    ' cancel 6 is Billed. Sale 0 and sale loose 0 is Pending. Qty 10, sale 3 is
                    ' Partially billed.
                    If Not IsDBNull(drMed("Qty")) AndAlso Not IsDBNull(drMed("SaleQty")) AndAlso Not IsDBNull(drMed("DRN_CANCELQTY")) AndAlso Not IsDBNull(drMed("Loose")) AndAlso Not IsDBNull(drMed("SaleLoose")) AndAlso Not IsDBNull(drMed("Drn_Cancelloose")) Then
                        If (drMed("Qty") = drMed("DRN_CANCELQTY") And drMed("Qty") > 0) Or (drMed("Loose") = drMed("Drn_Cancelloose") And drMed("Loose") > 0) Then 'cancelled
                            drMed("Status") = "Cancelled"
                        ElseIf (drMed("Qty") <= (drMed("SaleQty") + drMed("DRN_CANCELQTY")) And drMed("Qty") > 0) Or (drMed("Loose") <= (drMed("Saleloose") + drMed("Drn_Cancelloose")) And drMed("Loose") > 0) Then  'billed
                            drMed("Status") = "Billed"
                        ElseIf (drMed("SaleQty") = "0" And drMed("SaleLoose") = "0") Then 'pending
                            drMed("Status") = "Pending"
                        Else    'partially billed
                            drMed("Status") = "Partially billed"
                        End If
                    End If
                Next
                ' Rows are accepted before binding so the nested repeater sees the added ReqDate
                ' and Status values as current data.
                dtMedDetail.AcceptChanges()

                rptMed.DataSource = dtMedDetail
                rptMed.DataBind()
            Next
            ' LooseHiding is queued on success and again in the catch, so the client-side
            ' loose-column state is applied even when building the history fails partway.
            GenFun.RunScript(Me, "LooseHiding();", False)
        Catch ex As Exception
            _genfun.RunScript(Me, "LooseHiding();", False)
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Validates the header: a doctor name with a code, a real pharmacy, and at least one line. It
    ''' then builds a header DTO plus one DTO per repeater line from the lines' hidden fields and
    ''' picks a save routine by template code, entry source and CallFrom. Any failed check shows a
    ''' client warning and returns with nothing saved. After a save, LoadInPatientInfo() blanks the
    ''' request number, so the next save starts a new request.
    ''' </summary>
    Private Sub SaveMedicineRequest()
        Dim IPMedReqDtl As New IPMedicineRequestDto
        Dim IPMedReqDtlAray As New List(Of IPMedicineRequestDto)
        Dim MedicineRequestBLLObj As New IPMedicineRequestBLL
        Dim CASettingsBLLObj As New CASettingsBLL

        Dim chk As New GenFunction
        Dim arcount As New ArrayList
        Dim arcountDel As New ArrayList
        Dim arcountSave As New ArrayList
        Dim MedReqNo As String = ""
        Dim NlessCommMed As String = ""
        Dim addmedcount As Integer = 1
        Dim DsMrn As String
        Dim dtVscAndPhHoCode As DataTable
        Try
            ' An empty doctor name also clears HidDocCode, so a stale code cannot be sent. A typed
            ' name with no code behind it is rejected as a doctor that does not exist.
            If txtDocName.Value = "" Then
                HidDocCode.Value = ""
                chk.RunScript(Me, "ShowError('Warning','Please Select A Doctor');", False)
                txtDocName.Focus()
                Exit Sub
            ElseIf String.IsNullOrEmpty(HidDocCode.Value) Then
                chk.RunScript(Me, "ShowError('Warning','Doctor Not Exists');", False)
                txtDocName.Focus()
                Exit Sub
            End If
            ' "0" is the prompt value that LoadPharmacy inserts when there are several pharmacies.
            If DdlPharmasy.SelectedValue = "0" Then
                chk.RunScript(Me, "ShowError('Warning','Please Select A Pharmacy');", False)
                DdlPharmasy.Focus()
                Exit Sub
            End If
            ' Counts every item, including hidden removed ones. So a list holding only removed
            ' saved lines still passes this check.
            If RptAddItems.Items.Count = 0 Then
                chk.RunScript(Me, "ShowError('Warning','Please select medicine');", False)
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("TxtMedicineName"), HtmlInputText).Focus()
                End With
                Exit Sub
            End If

            ' These header values are read back from the labels LoadInPatientInfo filled. IPNo is
            ' empty for CA entries, and ReqNo is empty for a new request.
            IPMedReqDtl.PatientNo = divLbl_pId.InnerText.Trim
            IPMedReqDtl.DoCode = HidDocCode.Value

            IPMedReqDtl.PhCode = DdlPharmasy.SelectedValue

            IPMedReqDtl.IPNo = divLbl_IpNo.InnerText.Trim
            IPMedReqDtl.CancelReason = hidreason.Value

            IPMedReqDtl.ReqNo = Div_Med_Req_No.InnerText.Trim
            ' Single quotes in the remarks are doubled before the text goes to the BLL.
            IPMedReqDtl.MedRemarks = txtremarks.InnerText.Replace("'", "''").Trim

            If Request("Cmodule") = "NS" Then
                IPMedReqDtl.paymentMode = Ddlpaymentmode.SelectedValue
            End If

            ' Outside CA the outlet is the session OutletCode. CA uses the counter's CAC_REQOUCODE
            ' from LoadOuCode, and no row throws, which is caught below as "Not Saved". A visit
            ' number is attached only for CA.
            If hdnEntryFrom.Value <> "CA" Then
                IPMedReqDtl.OUCode = Session("OutletCode").ToString
            Else
                dtVscAndPhHoCode = CASettingsBLLObj.LoadOuCode(Session("CACounterCode").ToString.Trim, Session("HoCode").ToString.Trim)
                If dtVscAndPhHoCode.Rows.Count <> 0 Then
                    IPMedReqDtl.OUCode = dtVscAndPhHoCode.Rows(0)("CAC_REQOUCODE")
                Else
                    Throw New Exception("Outlet Code Missing!")
                End If
                If Request("VisitNo") <> "" Then
                    IPMedReqDtl.VSC_SLNO = Request("VisitNo").ToString
                End If
            End If

            IPMedReqDtl.UserCode = Session("UserCode").ToString

            IPMedReqDtl.PriorityStat = DdlPrioriytStat.SelectedValue
            If (chkadvondis.Checked) Then
                DsMrn = "Y"
            Else
                DsMrn = "N"
            End If
            IPMedReqDtl.DisReqStat = DsMrn
            IPMedReqDtl.MultiHospitalCode = Session("HoCode").ToString.Trim

            ' A fresh number is drawn per HoCode when no request is shown. It is used as the line
            ' and header ReqNo only on the template path; the other paths keep using the displayed
            ' number.
            If IPMedReqDtl.ReqNo = "" Then
                MedReqNo = MedicineRequestBLLObj.GetMedRequestNumber(Session("HoCode").ToString.Trim)
            Else
                MedReqNo = IPMedReqDtl.ReqNo
            End If

            ' Every repeater item becomes a DTO, including removed ones, which carry IsRemoved so
            ' the BLL can act on them.
            For IdxMed As Integer = 0 To RptAddItems.Items.Count - 1

                ' With Pending "Y" the save stops while any earlier request for the same medicine
                ' and IP number still has unbilled quantity. New requests (hdnedit empty) check
                ' every line; edited requests check only unsaved lines. Example: DRN_QTY 10
                ' against sale 6 plus cancel 2 blocks; 10 against 7 plus 3 passes.
                If Request("Pending") = "Y" Then
                    Dim dt As DataTable
                    If hdnedit.Value = "" Then
                        Dim medcode As String = CType(RptAddItems.Items(IdxMed).FindControl("hidMedicineCode"), HtmlInputHidden).Value
                        Dim ipno As String = Request.QueryString("IpNo").ToString
                        dt = MedicineRequestBLLObj.GetMedicinceCounts(medcode, ipno)
                        If dt.Rows.Count > 0 Then
                            If Not IsDBNull(dt.Rows(0)("DRN_QTY")) AndAlso Not IsDBNull(dt.Rows(0)("DRN_SALEQTY")) AndAlso Not IsDBNull(dt.Rows(0)("DRN_CANCELQTY")) Then
                                If dt.Rows(0)("DRN_QTY") > (dt.Rows(0)("DRN_SALEQTY") + dt.Rows(0)("DRN_CANCELQTY")) Then
                                    chk.RunScript(Me, "ShowError('Warning','" & ScriptText(dt.Rows(0)("ITC_DESC").ToString()) & " is Pending to Bill');", False)
                                    Exit Sub
                                End If
                            End If
                        End If
                    ElseIf (CType(RptAddItems.Items(IdxMed).FindControl("hidSaved"), HtmlInputHidden).Value = 0) Then
                        Dim medcode As String = CType(RptAddItems.Items(IdxMed).FindControl("hidMedicineCode"), HtmlInputHidden).Value
                        Dim ipno As String = Request.QueryString("IpNo").ToString
                        dt = MedicineRequestBLLObj.GetMedicinceCounts(medcode, ipno)
                        If dt.Rows.Count > 0 Then
                            If Not IsDBNull(dt.Rows(0)("DRN_QTY")) AndAlso Not IsDBNull(dt.Rows(0)("DRN_SALEQTY")) AndAlso Not IsDBNull(dt.Rows(0)("DRN_CANCELQTY")) Then
                                If dt.Rows(0)("DRN_QTY") > (dt.Rows(0)("DRN_SALEQTY") + dt.Rows(0)("DRN_CANCELQTY")) Then
                                    chk.RunScript(Me, "ShowError('Warning','" & ScriptText(dt.Rows(0)("ITC_DESC").ToString()) & " is Pending to Bill');", False)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
                Dim obj As New IPMedicineRequestDto

                obj.MedicineCode = CType(RptAddItems.Items(IdxMed).FindControl("hidMedicineCode"), HtmlInputHidden).Value
                ' With LooseStatus "Y", empty quantity and loose values are sent as "0" without a
                ' zero check. Otherwise Val parses the quantity, and every zero line is collected
                ' into one message reported after the loop. Example: lines A and B at 0 give "Set
                ' Quantity Greater Than 0 for A,B".
                If Request("LooseStatus") = "Y" Then
                    obj.Qty = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidQty"), HtmlInputHidden).Value = "", "0", CType(RptAddItems.Items(IdxMed).FindControl("hidQty"), HtmlInputHidden).Value)
                    obj.Loose = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidLoose"), HtmlInputHidden).Value = "", "0", CType(RptAddItems.Items(IdxMed).FindControl("hidLoose"), HtmlInputHidden).Value)
                Else
                    obj.Qty = Val(CType(RptAddItems.Items(IdxMed).FindControl("hidQty"), HtmlInputHidden).Value)
                    If obj.Qty = 0 Then
                        If NlessCommMed <> "" Then
                            NlessCommMed = NlessCommMed & "," & CType(RptAddItems.Items(IdxMed).FindControl("hidMedicineName"), HtmlInputHidden).Value
                        Else
                            NlessCommMed = "Set Quantity Greater Than 0 for " & CType(RptAddItems.Items(IdxMed).FindControl("hidMedicineName"), HtmlInputHidden).Value
                        End If
                    End If
                End If

                obj.PhCode = CType(RptAddItems.Items(IdxMed).FindControl("hidphcode"), HtmlInputHidden).Value
                ' Convert.ToSingle throws on an empty or non-numeric unit amount, which the catch
                ' reports as "Not Saved".
                obj.UnitAmount = Convert.ToSingle(CType(RptAddItems.Items(IdxMed).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                ' Unsaved lines carry ItemSlno 0 and take their 1-based position in the repeater
                ' as save order. Saved lines keep their stored ItemSlno. Example: a new third line
                ' gets SaveOrder 3.
                If CType(RptAddItems.Items(IdxMed).FindControl("hidItemSlno"), HtmlInputHidden).Value = 0 Then
                    obj.SaveOrder = addmedcount
                Else
                    obj.SaveOrder = CType(RptAddItems.Items(IdxMed).FindControl("hidItemSlno"), HtmlInputHidden).Value
                End If
                ' The flags travel as "1"/"0" in hidden fields. IsBilled is true for any bill
                ' marker other than "N".
                obj.IsEdited = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidEdited"), HtmlInputHidden).Value = 1, True, False)
                obj.IsRemoved = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidRemoved"), HtmlInputHidden).Value = 1, True, False)
                obj.IsSaved = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidSaved"), HtmlInputHidden).Value = 0, False, True)
                obj.MultiHospitalCode = Session("HoCode").ToString.Trim

                obj.IsBilled = IIf(CType(RptAddItems.Items(IdxMed).FindControl("hidbillNo"), HtmlInputHidden).Value = "N", False, True)

                ' A removed line needs a cancel reason. The first time, the client ReasonDialog is
                ' opened and nothing is saved; a later save with hidreason filled continues past
                ' this point.
                If obj.IsRemoved = True And hidreason.Value = "" Then
                    chk.RunScript(Me, "ReasonDialog();", True)
                    Exit Sub
                Else
                    ' A selected template always writes the new or current MedReqNo into each
                    ' line. Otherwise lines carry the number shown in Div_Med_Req_No, which is
                    ' empty for a new request.
                    If hidCommnmedCode.Value <> "" Then
                        obj.ReqNo = MedReqNo
                    Else
                        If (obj.IsEdited = True Or obj.IsRemoved = True) Then
                            obj.ReqNo = Div_Med_Req_No.InnerText.Trim
                        Else
                            obj.ReqNo = Div_Med_Req_No.InnerText.Trim
                        End If
                    End If
                End If

                ' The ArrayLists are used only as counters. If any line is edited, removed or
                ' saved, the matching header flag is set and the header ReqNo is reset to the
                ' displayed number.
                If obj.IsEdited = True Then
                    arcount.Add(1)
                End If
                If obj.IsRemoved = True Then
                    arcountDel.Add(1)
                End If
                If obj.IsSaved = True Then
                    arcountSave.Add(1)
                End If
                IPMedReqDtlAray.Add(obj)
                addmedcount = addmedcount + 1
            Next

            ' Cleared before the save routine is chosen, even if the zero-quantity check below
            ' then stops the save. The next save therefore checks pending quantities as for a new
            ' request.
            hdnedit.Value = ""


            If arcount.Count > 0 Then
                IPMedReqDtl.IsEdited = True
                IPMedReqDtl.ReqNo = Div_Med_Req_No.InnerText.Trim
            Else
                IPMedReqDtl.IsEdited = False
            End If
            If arcountDel.Count > 0 Then
                IPMedReqDtl.IsRemoved = True
                IPMedReqDtl.ReqNo = Div_Med_Req_No.InnerText.Trim
            Else
                IPMedReqDtl.IsRemoved = False
            End If
            If arcountSave.Count > 0 Then
                IPMedReqDtl.IsSaved = True
                IPMedReqDtl.ReqNo = Div_Med_Req_No.InnerText.Trim
            End If

            ' The zero-quantity message is raised only after all lines are read, so every
            ' offending medicine is named at once.
            If NlessCommMed <> "" Then
                chk.RunScript(Me, "ShowError('Warning','" & ScriptText(NlessCommMed) & "');", False)
                Exit Sub
            End If

            Dim SavedMedicineReqNo As String

            ' Routing: no template and not CA uses SaveMedicineRequestPMR when CallFrom is PMR,
            ' with reqid as the number, and SaveMedicineRequest otherwise. CA uses
            ' SaveMedicineRequest with "CA". A selected template uses
            ' SaveMedicineRequestForCommonPackage with the package code, passing "CA" only in CA
            ' mode.
            If hidCommnmedCode.Value = "" Then
                If hdnEntryFrom.Value <> "CA" Then
                    If (Request("CallFrom") = "PMR") Then
                        IPMedReqDtl.ReqNo = Request("reqid")
                        SavedMedicineReqNo = MedicineRequestBLLObj.SaveMedicineRequestPMR(IPMedReqDtl, IPMedReqDtlAray)
                    Else
                        SavedMedicineReqNo = MedicineRequestBLLObj.SaveMedicineRequest(IPMedReqDtl, IPMedReqDtlAray, "", "")
                    End If
                Else
                    SavedMedicineReqNo = MedicineRequestBLLObj.SaveMedicineRequest(IPMedReqDtl, IPMedReqDtlAray, "CA", "")
                End If
            Else
                IPMedReqDtl.CO_Code = hidCommnmedCode.Value
                IPMedReqDtl.ReqNo = MedReqNo
                If hdnEntryFrom.Value <> "CA" Then
                    SavedMedicineReqNo = MedicineRequestBLLObj.SaveMedicineRequestForCommonPackage(IPMedReqDtl, IPMedReqDtlAray, "")
                Else
                    SavedMedicineReqNo = MedicineRequestBLLObj.SaveMedicineRequestForCommonPackage(IPMedReqDtl, IPMedReqDtlAray, "CA")
                End If
            End If

            ' The BLL reports failure by returning the text "False"; any other value is the saved
            ' request number and is shown to the user. The success banner waits 39000 ms and then
            ' fades over 4000 ms. FillRepeater() with no number empties the entry list and
            ' refreshes the history.
            If SavedMedicineReqNo <> "False" Then
                chk.RunScript(Me, "ShowError('Success','Medicine Request Saved <br/>Request No: " & SavedMedicineReqNo & "');", False)
                chk.RunScript(Me, "$('#divErrorMessage').delay(39000).fadeOut(4000);", False)
                FillRepeater()
                btSave.Enabled = True
                hdnChanged.Value = "0"
            Else
                ShowMessage("Medicine Request Not Saved", True)
                btSave.Enabled = True
            End If
            ' Runs whether or not the save succeeded. It blanks the request number, clears the
            ' client entry fields, and reapplies the outlet's priority rule.
            LoadInPatientInfo()
            chk.RunScript(Me, "ClearData();", False)
            priorityset()
        Catch ex As Exception
            ' Any exception, such as a missing outlet row or an unparseable amount, ends as the
            ' same generic message plus a log entry.
            ShowMessage("Medicine Request Not Saved", True)
            chk.RunScript(Me, "ClearData();", False)
            chk.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                      " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the divMessage element through queued jQuery. An empty message hides it.
    ''' bAutoHide fades it after 6000 ms. The text goes into the script as given, and the callers
    ''' here pass only fixed text.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim genfun As New GenFunction
        Dim sScript As String
        If sMessage = "" Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" & sMessage & "');"
            sScript = sScript & "$('#divMessage').show();"
            If bAutoHide Then
                sScript = sScript & "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        genfun.RunScript(Me, sScript, False)
    End Sub
    Private Function ScriptText(ByVal value As String) As String
        Return HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(value))
    End Function
    ''' <summary>
    ''' The template dropdown always gets the "--Select--" prompt with value "0", even when only one
    ''' package exists.
    ''' </summary>
    Public Sub LoadCommonMed()
        Try

            Dim objmedrequest As New IPMedicineRequestBLL
            _DtCommonMed = objmedrequest.GetCommonMedPackage("")
            DdlCommnMed.DataSource = _DtCommonMed
            DdlCommnMed.DataTextField = "COC_DESC"
            DdlCommnMed.DataValueField = "CO_CODE"
            DdlCommnMed.DataBind()
            DdlCommnMed.Items.Insert(0, New ListItem("--Select--", "0"))

        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                        " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the entry lines with the items of the template whose code is in hidCommnmedCode;
    ''' btndummy_Click triggers it. Each template item is checked against the header pharmacy's
    ''' stock and the patient's allergies. Items failing either check are left out and named in a
    ''' warning. Passing items are numbered from 1 and marked as template lines.
    ''' </summary>
    Public Sub FillCommonMed()
        Dim dtAddItems As New DataTable
        Dim objMedRequest As New IPMedicineRequestBLL
        Dim chk As String = ""
        Dim addmedcount As Integer = 1

        Dim totalamt As Double = 0.0
        Dim NoPharmMed As String = ""
        Dim AllergicNsCommMed As String = ""
        Dim GnAlg As New GenFunction
        Dim i As Integer
        Dim drFor As DataRow
        Dim dtCommonMed As DataTable
        Dim amtSum As Double
        Dim dtPhAvail As DataTable
        Dim IPPres As IPPrescriptionBLL
        Dim genFun As GenFunction
        Dim rptAdd As Repeater

        Try
            dtAddItems.Columns.Add("Slno")
            dtAddItems.Columns.Add("Generic")
            dtAddItems.Columns.Add("GenericCode")
            dtAddItems.Columns.Add("Medicine")
            dtAddItems.Columns.Add("MedicineCode")
            dtAddItems.Columns.Add("PharmacyName")
            dtAddItems.Columns.Add("PharmacyCode")
            dtAddItems.Columns.Add("Qty")
            dtAddItems.Columns.Add("Amount")
            dtAddItems.Columns.Add("UnitAmount")
            dtAddItems.Columns.Add("ItemSlno")
            dtAddItems.Columns.Add("BILLNO")
            dtAddItems.Columns.Add("Saved")
            dtAddItems.Columns.Add("Removed")
            dtAddItems.Columns.Add("Edited")
            dtAddItems.Columns.Add("TotalAmount")
            dtAddItems.Columns.Add("template")
            dtAddItems.Columns.Add("Loose")
            dtAddItems.Columns.Add("BreakQTY")
            dtAddItems.Columns.Add("Breakable")
            dtAddItems.Columns.Add("MrpType")
            dtAddItems.Columns.Add("Strip")
            dtAddItems.Columns.Add("Pack")


            rptAdd = RptAddItems
            dtAddItems.Clear()
            ' If any visible line (hidRemoved "0") was added by hand (hidTemplate "0"), the
            ' template is refused. The template code and name are restored from the Session values
            ' saved by the last AddRow.
            For i = 0 To RptAddItems.Items.Count - 1
                If (CType(rptAdd.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value = "0" And CType(rptAdd.Items(i).FindControl("hidTemplate"), HtmlInputHidden).Value = "0") Then  'if removed is 1 then no need to check the template is saved by the template because itsfalse anyway.
                    GnAlg.RunScript(Me, "ShowError('Warning','Manually added prescriptions are in the list');", False)
                    RptAddItems.DataSource = Session("Temp")
                    hidCommnmedCode.Value = Session("PrevTemplateCode")
                    txtCommonMed.Value = Session("PrevTemplateName")
                    Exit Sub
                End If
            Next
            rptAdd = Nothing
            ' With no template code nothing is rebuilt, and the repeater keeps its current items.
            If hidCommnmedCode.Value <> "" Then
                Dim templateCodeOnly As String = hidCommnmedCode.Value
                dtCommonMed = objMedRequest.GetAllCommonMedByCode(templateCodeOnly)
                For Each drFor In dtCommonMed.Rows

                    Dim drAdd As DataRow
                    drAdd = dtAddItems.NewRow

                    drAdd("Slno") = addmedcount
                    drAdd("Generic") = drFor("Generic")
                    drAdd("GenericCode") = drFor("GenericCode")
                    drAdd("Medicine") = drFor("Medicine")
                    drAdd("MedicineCode") = drFor("MedicineCode")
                    drAdd("PharmacyName") = DdlPharmasy.SelectedItem
                    drAdd("PharmacyCode") = DdlPharmasy.SelectedValue
                    drAdd("Qty") = drFor("Qty")
                    drAdd("Amount") = drFor("Amount")
                    ' TotalAmount receives the running total before this item is counted, and only
                    ' accepted items advance it. Example: accepted amounts 50 then 30 store 0 and
                    ' 50 in their rows.
                    drAdd("TotalAmount") = totalamt
                    drAdd("Saved") = drFor("Saved")
                    drAdd("Removed") = drFor("Removed")
                    drAdd("Edited") = drFor("Edited")
                    drAdd("ItemSlno") = addmedcount
                    drAdd("UnitAmount") = (drFor("UnitAmount"))
                    drAdd("template") = "1"
                    drAdd("Loose") = ""
                    drAdd("BreakQTY") = drFor("itn_breakqty")
                    drAdd("Breakable") = drFor("itc_breakable")
                    drAdd("MrpType") = drFor("itc_mrptype")
                    drAdd("Strip") = drFor("ITN_STRIP")
                    drAdd("Pack") = drFor("itn_pack")

                    drAdd("BILLNO") = "N"
                    ' A zero quantity does not reject the item. It is still added if available and
                    ' allowed, and only named in the warning.
                    If drAdd("Qty") = "0" Then
                        If chk = "" Then
                            chk = "Set Quantity Greater Than 0 for " & drFor("Medicine") & " "
                        Else
                            chk = chk & "," & drFor("Medicine")
                        End If
                    End If
                    ' An empty availability result for the header pharmacy marks the medicine
                    ' unavailable, and it is skipped.
                    dtPhAvail = objMedRequest.CheckAvailability(drFor("MedicineCode"), DdlPharmasy.SelectedValue)

                    If dtPhAvail Is Nothing Or dtPhAvail.Rows.Count = 0 Then
                        If NoPharmMed = "" Then
                            NoPharmMed = "Medicine(s) " & drFor("Medicine") & ""
                        Else
                            NoPharmMed = NoPharmMed & "," & drFor("Medicine")
                        End If
                    Else
                        IPPres = New IPPrescriptionBLL
                        ' Request lookups ignore case, so PT_NO reads the same Pt_No value used
                        ' elsewhere. A False result means the generic is treated as allergic and
                        ' the item is skipped.
                        If IPPres.ValidatePrescribtion(Request("PT_NO"), drFor("GenericCode").ToString, drFor("MedicineCode").ToString, "", "") = True Then
                            If drAdd("Removed") = 0 Then
                                totalamt = Convert.ToDouble(totalamt) + drAdd("Amount")
                            Else
                                totalamt = Convert.ToDouble(totalamt)
                            End If
                            dtAddItems.Rows.Add(drAdd)
                            addmedcount += 1
                        Else
                            If AllergicNsCommMed <> "" Then
                                AllergicNsCommMed = AllergicNsCommMed & ","
                            End If
                            AllergicNsCommMed = AllergicNsCommMed & drFor("Generic")
                        End If

                    End If

                Next drFor

                RptAddItems.DataSource = dtAddItems
                RptAddItems.DataBind()
                FillRpt_pharmacy()
                ' An availability warning takes precedence over the zero-quantity warning. The
                ' allergy error is shown independently of both.
                If NoPharmMed <> "" Then
                    NoPharmMed = NoPharmMed & " not availabe in selected pharmacy"
                    _genfun.RunScript(Me, "ShowError('Warning','" & ScriptText(NoPharmMed) & "');", True)
                Else
                    If chk <> "" Then
                        _genfun.RunScript(Me, "ShowError('Warning','" & ScriptText(chk) & "');", True)
                    End If
                End If
                If AllergicNsCommMed <> "" Then
                    _genfun.RunScript(Me, "ShowError('Error','Generic " & ScriptText(AllergicNsCommMed) & " is Allergic to this Patient');", False)
                End If
                ' The footer total is written as a raw number without formatting. Example: 80
                ' displays as "80", not "80.00".
                amtSum = totalamt
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("tdtotal"), System.Web.UI.HtmlControls.HtmlTableCell).InnerHtml = amtSum
                End With
            End If

        Catch ex As Exception
            ' Failures are only logged. The repeater keeps whatever state it reached.
            genFun = New GenFunction
            genFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Runs before any event handler on every request. It loads hospital decimals and normalises
    ''' EntryFrom. On the first request it binds pharmacies, templates and repeaters (the PMR
    ''' request when CallFrom is PMR), then the header, the default doctor and the priority. Every
    ''' request then re-reads the menu rights that control payment-mode editing and deletion.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genfun.CheckSession()
        Dim MenuBLL As New MenuBLL
        Dim dt As New DataTable
        Dim hasPayMnthEdit As Boolean = False
        Dim objsetting As New HospitalSettingsDto
        Dim objsettingbll As New SettingsBLL
        objsetting = objsettingbll.GetHospitalSettings
        decimalCount = objsetting.HospitalDecimal
        ADecimal = objsetting.HospitalDecimal
        ' Must run before the first-load block, because LoadPharmacy, FillRepeater and
        ' LoadInPatientInfo all branch on hdnEntryFrom. Both "CA" and "CD" collapse to "CA".
        If Request("EntryFrom") = "CA" Or Request("EntryFrom") = "CD" Then
            hdnEntryFrom.Value = "CA"
        Else
            hdnEntryFrom.Value = Request("EntryFrom")
        End If
        If Not IsPostBack Then
            Dim DoctorBLLObj As New DoctorBLL
            LoadPharmacy()
            LoadCommonMed()
            If Request("CallFrom") = "PMR" Then
                FillRepeater(Request("reqid").ToString, "")
                _genfun.RunScript(Me, " $('.pmr').show();", False)
                FillRpt_pharmacy()
            Else
                FillRepeater()
                FillRpt_pharmacy()
            End If
            _genfun.RunScript(Me, "RmrkSow();", False)
            LoadInPatientInfo()

            ' The doctor passed as DoCode is looked up and prefilled. A null code becomes empty,
            ' which SaveMedicineRequest then rejects as a doctor that does not exist.
            Dim dtDoct As DataTable = DoctorBLLObj.GetUserWiseDoctors("", Request("DoCode"), "")
            If (dtDoct.Rows.Count > 0) Then
                If (Not IsDBNull(dtDoct.Rows(0)("DocName"))) Then
                    txtDocName.Value = dtDoct.Rows(0)("DocName")
                    HidDocCode.Value = (IIf(Not IsDBNull(dtDoct.Rows(0)("DoCode")), dtDoct.Rows(0)("DoCode"), ""))
                End If
            End If

            ' Applied last so the outlet's fixed priority overrides anything set while loading.
            priorityset()
        Else
            ' Every postback marks the form as changed. Handlers such as btnView_Click,
            ' RptItemDetails_ItemCommand and a successful save set it back to "0".
            hdnChanged.Value = "1"

        End If
        DdlPharmasy.Focus()
        DdlPharmasy.Focus()
        RqstNoConatiner.Visible = False
        ' Only an empty value is defaulted to "N". The loop below upgrades it to "Y" when
        ' ALLOWTODELETE is among the user's NS menu entries; a "Y" already held is never lowered
        ' here.
        If hdnhasRemove.Value = "" Then
            hdnhasRemove.Value = "N"
        End If
        ' The menu rights are re-read on every request. PAYMNTMODEEDIT enables the payment
        ' dropdown unless credit is blocked. This runs after LoadInPatientInfo on the first load,
        ' so it overrides any Enabled value set there.
        dt = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            Dim drr As DataRow
            For Each drr In dt.Select()
                If IIf(IsDBNull(drr("CMENU_UNIQUEID")), "", drr("CMENU_UNIQUEID")) = "PAYMNTMODEEDIT" Then
                    hasPayMnthEdit = True
                End If
                If IIf(IsDBNull(drr("CMENU_UNIQUEID")), "", drr("CMENU_UNIQUEID")) = "ALLOWTODELETE" Then
                    hdnhasRemove.Value = "Y"
                End If
            Next
        End If
        If hasPayMnthEdit = True Then
            If hdnBlockIPCredit.Value = "Y" Then
                Ddlpaymentmode.Enabled = False
            Else
                Ddlpaymentmode.Enabled = True
            End If
        Else
            Ddlpaymentmode.Enabled = False
        End If
        ' Both client scripts are queued on every request so the loose and breakable field states
        ' are reapplied after each render.
        _genfun.RunScript(Me, "LooseHiding();", False)
        _genfun.RunScript(Me, "ValidateBreakable();", False)
    End Sub
    ''' <summary>
    ''' Returns the outlet's ouc_reqpriority value. CA looks it up by counter code. The NS module,
    ''' or a PMR call, looks it up by the session OutletCode with "NS". A request that matches none
    ''' of these, or an outlet with no row, raises "Outlet Code Missing!". Rows.Count is used as a
    ''' Boolean here, so any non-zero count is True.
    ''' </summary>
    Public Function GetPriority() As String
        Dim IPMedReq As New IPMedicineRequestBLL
        Dim ocpriority As String
        Dim OuCodeGridpriority As String = ""
        Dim dtOCpriority As New DataTable

        If hdnEntryFrom.Value = "CA" Then
            dtOCpriority = IPMedReq.LoadOuCodePriority(Session("CACounterCode").ToString.Trim, Session("HoCode").ToString.Trim, "CA")
        ElseIf Request("Cmodule") = "NS" Then
            dtOCpriority = IPMedReq.LoadOuCodePriority(Session("OutletCode").ToString.Trim, Session("HoCode").ToString.Trim, "NS")
        ElseIf Request("CallFrom") = "PMR" Then
            dtOCpriority = IPMedReq.LoadOuCodePriority(Session("OutletCode").ToString.Trim, Session("HoCode").ToString.Trim, "NS")
        End If
        If dtOCpriority.Rows.Count Then
            OuCodeGridpriority = dtOCpriority.Rows(0)("ouc_reqpriority")
        Else
            Throw New Exception("Outlet Code Missing!")
        End If
        ocpriority = OuCodeGridpriority
        Return ocpriority
    End Function

    ''' <summary>
    ''' In CA mode the discharge-advice label and checkbox are hidden. For CA and for the NS module,
    ''' an outlet priority of "L" or "H" is selected and locked; any other value leaves the dropdown
    ''' as it is. An exception from GetPriority is logged and False is returned. The callers in this
    ''' page ignore the return value.
    ''' </summary>
    Public Function priorityset() As Boolean
        Try
            If hdnEntryFrom.Value = "CA" Then
                AdviceDuschargeLabel.Visible = False
                AdviceDuschargecheckbox.Visible = False
                Dim OCPriorityCA As String = GetPriority()
                If OCPriorityCA = "L" Then
                    DdlPrioriytStat.SelectedValue = "L"
                    DdlPrioriytStat.Enabled = False
                ElseIf OCPriorityCA = "H" Then
                    DdlPrioriytStat.SelectedValue = "H"
                    DdlPrioriytStat.Enabled = False
                ElseIf OCPriorityCA = "L" Then
                    DdlPrioriytStat.SelectedValue = "H"
                    DdlPrioriytStat.Enabled = False
                End If
            End If
            ' When both conditions hold, GetPriority takes its CA branch both times, so the second
            ' block reapplies the same value.
            If Request("Cmodule") = "NS" Then
                Dim OCPriority As String = GetPriority()
                If OCPriority = "L" Then
                    DdlPrioriytStat.SelectedValue = "L"
                    DdlPrioriytStat.Enabled = False
                ElseIf OCPriority = "H" Then
                    DdlPrioriytStat.SelectedValue = "H"
                    DdlPrioriytStat.Enabled = False
                ElseIf OCPriority = "L" Then
                    DdlPrioriytStat.SelectedValue = "L"
                    DdlPrioriytStat.Enabled = True
                End If
            End If

            Return True
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebinds the footer's pharmacy dropdown with every pharmacy and a "--Select--" prompt valued
    ''' "0". RptAddItems.DataBind recreates the footer without items, so this must follow each bind.
    ''' If the footer or dropdown is not found, the resulting exception is logged and False is
    ''' returned.
    ''' </summary>
    Public Function FillRpt_pharmacy() As Boolean
        Dim InPatientBLLObj As New InPatientBLL


        Try
            _DtPharmacy = InPatientBLLObj.GetAllPharmacies()
            Dim rblist As DropDownList
            rblist = TryCast(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("DdlPharmasyrpt"), DropDownList)
            rblist.DataSource = _DtPharmacy
            rblist.DataTextField = "PHC_NAME"
            rblist.DataValueField = "PH_CODE"
            rblist.DataBind()
            rblist.Items.Insert(0, New ListItem("--Select--", "0"))
            Return True
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & _
                       " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Handles the entry repeater's AddRow, EditItem, DeleteItem and ClearItem commands;
    ''' btSave_Click also calls it directly with AddRow arguments. Line state lives only in each
    ''' item's hidden fields. Every command rebuilds a DataTable from them and rebinds. AddRow also
    ''' stores the table in Session("Temp") and sets ViewState("Added") to "Y", which btSave_Click
    ''' uses as proof that the pending row was accepted.
    ''' </summary>
    Protected Sub RptAddItems_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptAddItems.ItemCommand
        Dim dt As New DataTable
        Dim ItemSlno As Integer = 0

        Dim totalamt As Double = 0.0
        Dim incrTotAmount As Double = 0.0
        Dim objphmest As New PharmacyBLL
        Dim dr As DataRow
        Dim objmedrequest As New IPMedicineRequestBLL
        Dim chk As New GenFunction
        dt.Columns.Add("Slno")
        dt.Columns.Add("Generic")
        dt.Columns.Add("GenericCode")
        dt.Columns.Add("Medicine")
        dt.Columns.Add("MedicineCode")
        dt.Columns.Add("PharmacyName")
        dt.Columns.Add("PharmacyCode")
        dt.Columns.Add("Qty")
        ' Amount is typed Double so that DeleteItem's Compute SUM adds numbers rather than
        ' strings. The other columns are untyped strings.
        dt.Columns.Add("Amount", System.Type.GetType("System.Double"))
        dt.Columns.Add("TotalAmount")
        dt.Columns.Add("ItemSlno")
        dt.Columns.Add("UnitAmount")
        dt.Columns.Add("BILLNO")
        dt.Columns.Add("Saved")
        dt.Columns.Add("Removed")
        dt.Columns.Add("Edited")
        dt.Columns.Add("template")
        dt.Columns.Add("Loose")
        dt.Columns.Add("BreakQTY")
        dt.Columns.Add("Breakable")
        dt.Columns.Add("MrpType")
        dt.Columns.Add("Strip")
        dt.Columns.Add("Pack")

        Dim ItemSlnoDelete As Integer

        Select Case e.CommandName
            ' AddRow checks in this order: generic code and text, medicine code and text, allergy,
            ' quantity, PMR pharmacy availability, then stock. Each failure warns, focuses the
            ' field and exits before rebinding. The posted items therefore stay, and
            ' ViewState("Added") is not set, so btSave_Click will not save.
            Case "AddRow"
                If (CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootGenericCode"), HtmlInputHidden).Value = "" Or CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName"), HtmlInputText).Value = "") Then
                    chk.RunScript(Me, "ShowError('Warning','Generic Name cannot be blank');", False)
                    If Request("CallFrom") = "PMR" Then
                        chk.RunScript(Me, " $('.pmr').show();", False)
                    End If
                    CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName"), HtmlInputText).Focus()
                    chk.RunScript(Me, "RmrkSow();", False)
                    Exit Sub
                ElseIf (CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value = "" Or CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtMedicineName"), HtmlInputText).Value = "") Then
                    chk.RunScript(Me, "ShowError('Warning','Medicine Name cannot be blank');", False)
                    If Request("CallFrom") = "PMR" Then
                        chk.RunScript(Me, " $('.pmr').show();", False)
                    End If
                    CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtMedicineName"), HtmlInputText).Focus()
                    chk.RunScript(Me, "RmrkSow();", False)
                    Exit Sub
                Else
                    If CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value <> String.Empty Then
                        Dim objPresn As New IPPrescriptionBLL
                        If objPresn.ValidatePrescribtion(Request("PT_NO"), CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootGenericCode"), HtmlInputHidden).Value, CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value, "", "") = False Then
                            chk.RunScript(Me, "ShowError('Error','Generic " & ScriptText(CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName"), HtmlInputText).Value) & " is Allergic to this Patient');", False)
                            CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtMedicineName"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' With LooseStatus "Y" the row fails only when both quantity and loose are blank.
                ' When the footer item is breakable and the user has the loose-only right
                ' (hdnLooseQtyOnly from EditDelRights), the warning and the Mandatory class point
                ' at the loose field instead.
                If Request("LooseStatus") = "Y" Then
                    If CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Value = "" And CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Value = "" Then
                        If (CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidbreakable"), HtmlInputHidden).Value = "Y" And hdnLooseQtyOnly.Value = "Y") Then
                            chk.RunScript(Me, "ShowError('Warning','Loose Quantity cannot be blank');", False)
                            CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Focus()
                            chk.RunScript(Me, "$('#RptAddItems_TxtQty').removeClass('Mandatory');$('#RptAddItems_TxtLoose').addClass('Mandatory');ValidateBreakable();", True)
                        Else
                            chk.RunScript(Me, "ShowError('Warning','Quantity cannot be blank');", False)
                            CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Focus()
                            chk.RunScript(Me, "$('#RptAddItems_TxtQty').addClass('Mandatory');$('#RptAddItems_TxtLoose').removeClass('Mandatory');ValidateBreakable();", True)
                        End If
                        If Request("CallFrom") = "PMR" Then
                            chk.RunScript(Me, " $('.pmr').show();", False)
                        End If

                        chk.RunScript(Me, "RmrkSow();", False)
                        Exit Sub
                    End If
                Else
                    If CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Value = "" Then
                        chk.RunScript(Me, "ShowError('Warning','Quantity cannot be blank');", False)
                        If Request("CallFrom") = "PMR" Then
                            chk.RunScript(Me, " $('.pmr').show();", False)
                        End If
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Focus()
                        chk.RunScript(Me, "RmrkSow();", False)
                        Exit Sub
                    End If
                End If

                'Validating medicine availability
                If (Request("CallFrom") = "PMR") Then
                    ' From PMR, the medicine must exist in the pharmacy chosen in the footer. If
                    ' it does not, the footer pharmacy is reset to the header's before exiting.
                    Dim dtMedAval = New DataTable
                    If (CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("DdlPharmasyrpt"), DropDownList).SelectedValue <> "") Then
                        Dim MedCode As String = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value
                        Dim PhCode As String = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("DdlPharmasyrpt"), DropDownList).SelectedValue
                        Dim objMedAval = New IPMedicineRequestBLL
                        dtMedAval = objMedAval.CheckAvailability(MedCode, PhCode)
                        If (dtMedAval.Rows.Count > 0) Then

                        Else
                            chk.RunScript(Me, "ShowError('Warning','Selected Medicine Not Available in this Pharmacy');", False)
                            CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("DdlPharmasyrpt"), DropDownList).SelectedValue = DdlPharmasy.SelectedValue
                            chk.RunScript(Me, " $('.pmr').show();", False)
                            chk.RunScript(Me, "RmrkSow();", False)
                            Exit Sub

                        End If
                    End If
                End If

                ' The stock check uses the outlet of the header pharmacy and sums ITN_QTY and
                ' ITN_LOOSE over the medicine's batches for the footer MRP type. It rejects a
                ' quantity above the summed stock, and a loose count above the units per pack. It
                ' also rejects a loose count above the loose units left after the requested
                ' quantity.
                If Request("StockCheckEntry") = "Y" Then
                    Dim strOuCode As String = ""
                    Dim dtStock As DataTable
                    Dim BreakQty As String
                    Dim Qty As String
                    Dim Loose As String
                    Dim BatchStock As Double = 0
                    Dim BatchLoose As Double = 0
                    strOuCode = objmedrequest.GetPharmacuOutlet(DdlPharmasy.SelectedValue)
                    dtStock = objphmest.GetMedicineByBatch(strOuCode, CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value, "", "", "", "", "", CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidMrpTypeF"), HtmlInputHidden).Value, "")
                    If dtStock.Rows.Count > 0 Then
                        BatchStock = dtStock.Compute("SUM(ITN_QTY)", "")
                        BatchLoose = dtStock.Compute("SUM(ITN_LOOSE)", "")
                    End If
                    Qty = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Value
                    Loose = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Value
                    BreakQty = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidbreakableQty"), HtmlInputHidden).Value

                    If Val(Qty) > Val(BatchStock) Then
                        chk.RunScript(Me, "ShowError('Warning','Stock Not Available')", False)
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Value = ""
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtQty"), HtmlInputText).Focus()
                        Exit Sub

                    ElseIf (Val(Loose) > Val(BreakQty)) Then
                        chk.RunScript(Me, "ShowError('Warning','Qty is greater than breakable qty')", False)
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Value = ""
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Focus()
                        Loose = ""
                        Exit Sub
                    ElseIf (Val(Loose) > Val(BatchLoose + (BatchStock * BreakQty) - Val(IIf(Qty = "", 0, Qty) * BreakQty))) Then
                        chk.RunScript(Me, "ShowError('Warning','Stock Not Available')", False)
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Value = ""
                        CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtLoose"), HtmlInputText).Focus()
                        Loose = ""
                        If Val(Qty) <= 0 Then
                            Exit Sub
                        End If
                    End If
                End If
                ' Focus returns to the generic field for the next entry.
                RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()


                With RptAddItems
                    dt.Clear()
                    For iCount As Integer = 0 To RptAddItems.Items.Count - 1
                        dr = dt.NewRow()
                        ItemSlno = ItemSlno + 1
                        dr("Slno") = ItemSlno
                        dr("Generic") = (CType(.Items(iCount).FindControl("hidGenericName"), HtmlInputHidden).Value)
                        dr("GenericCode") = (CType(.Items(iCount).FindControl("hidGenericCode"), HtmlInputHidden).Value)
                        dr("Medicine") = (CType(.Items(iCount).FindControl("hidMedicineName"), HtmlInputHidden).Value)
                        dr("MedicineCode") = (CType(.Items(iCount).FindControl("hidMedicineCode"), HtmlInputHidden).Value)
                        dr("PharmacyCode") = (CType(.Items(iCount).FindControl("hidphcode"), HtmlInputHidden).Value)
                        dr("PharmacyName") = (CType(.Items(iCount).FindControl("hidphname"), HtmlInputHidden).Value)
                        dr("Qty") = (CType(.Items(iCount).FindControl("hidQty"), HtmlInputHidden).Value)
                        dr("Amount") = Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                        totalamt = Convert.ToDouble(totalamt) + Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                        dr("TotalAmount") = totalamt

                        dr("Saved") = (CType(.Items(iCount).FindControl("hidSaved"), HtmlInputHidden).Value)
                        dr("Removed") = (CType(.Items(iCount).FindControl("hidRemoved"), HtmlInputHidden).Value)
                        dr("Edited") = (CType(.Items(iCount).FindControl("hidEdited"), HtmlInputHidden).Value)
                        dr("ItemSlno") = (CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value)
                        dr("UnitAmount") = (CType(.Items(iCount).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                        dr("template") = (CType(.Items(iCount).FindControl("hidTemplate"), HtmlInputHidden).Value)
                        'In order to maintain the ItemSlno
                        ItemSlnoDelete = dr("ItemSlno")
                        dr("BILLNO") = (CType(.Items(iCount).FindControl("hidbillNo"), HtmlInputHidden).Value)
                        dr("Loose") = (CType(.Items(iCount).FindControl("hidLoose"), HtmlInputHidden).Value)
                        dr("BreakQTY") = (CType(.Items(iCount).FindControl("hidBreakQty"), HtmlInputHidden).Value)
                        dr("Breakable") = (CType(.Items(iCount).FindControl("hidBreakableitem"), HtmlInputHidden).Value)
                        dr("MrpType") = (CType(.Items(iCount).FindControl("hidMrpType"), HtmlInputHidden).Value)
                        dr("Strip") = (CType(.Items(iCount).FindControl("hidStrip"), HtmlInputHidden).Value)
                        dr("Pack") = (CType(.Items(iCount).FindControl("hidPack"), HtmlInputHidden).Value)
                        dt.Rows.Add(dr)
                    Next
                End With
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    ' When not editing, the same pending-to-bill rule as SaveMedicineRequest
                    ' blocks adding a medicine that still has unbilled quantity on this IP number.
                    If Request("Pending") = "Y" Then
                        If (hdnMode.Value = "") Then
                            Dim editdt As DataTable
                            Dim editOBJ As New IPMedicineRequestBLL
                            Dim editmedcode As String = (CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value)
                            Dim editipno As String = Request.QueryString("IpNo").ToString
                            editdt = editOBJ.GetMedicinceCounts(editmedcode, editipno)
                            If editdt.Rows.Count > 0 Then
                                If Not IsDBNull(editdt.Rows(0)("DRN_QTY")) AndAlso Not IsDBNull(editdt.Rows(0)("DRN_SALEQTY")) AndAlso Not IsDBNull(editdt.Rows(0)("DRN_CANCELQTY")) Then
                                    If editdt.Rows(0)("DRN_QTY") > (editdt.Rows(0)("DRN_SALEQTY") + editdt.Rows(0)("DRN_CANCELQTY")) Then
                                        chk.RunScript(Me, "ShowError('Warning','" & ScriptText(editdt.Rows(0)("ITC_DESC").ToString()) & " is Pending to Bill');", False)
                                        chk.RunScript(Me, "RmrkSow();", False)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Three outcomes. In edit mode with a matching footer ItemSlno, that row is
                    ' updated in place, marked Edited, and the mode is cleared. A medicine code
                    ' not yet in the table gets a new unsaved, unbilled row. Otherwise the
                    ' duplicate is refused. Removed rows are still in the table, so a removed
                    ' medicine also counts as already added.
                    If Not dt.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").Count = 0 And hdnMode.Value = "E" Then
                        hdnMode.Value = ""
                        dr = dt.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").FirstOrDefault
                        dr("Edited") = 1
                    ElseIf dt.Select("MedicineCode='" & CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value & "'").Count = 0 Then
                        dr = dt.NewRow()
                        ItemSlno = ItemSlno + 1
                        dr("Slno") = ItemSlno
                        dr("Saved") = 0
                        dr("Removed") = 0
                        dr("Edited") = 0
                        dr("BILLNO") = "N"
                        dr("ItemSlno") = ItemSlnoDelete + 1
                    Else
                        chk.RunScript(Me, "ShowError('Warning','Medicine Already added');", False)
                        CType(.FindControl("TxtMedicineName"), HtmlInputText).Focus()
                        chk.RunScript(Me, "RmrkSow();", False)
                        Exit Sub
                    End If
                    dr("Generic") = CType(.FindControl("TxtGenericName"), HtmlInputText).Value
                    dr("GenericCode") = CType(.FindControl("hidFootGenericCode"), HtmlInputHidden).Value
                    dr("Medicine") = CType(.FindControl("TxtMedicineName"), HtmlInputText).Value
                    dr("MedicineCode") = CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value
                    dr("PharmacyName") = CType(.FindControl("DdlPharmasyrpt"), DropDownList).SelectedItem.ToString
                    dr("PharmacyCode") = CType(.FindControl("DdlPharmasyrpt"), DropDownList).SelectedValue.ToString
                    dr("Qty") = CType(.FindControl("TxtQty"), HtmlInputText).Value
                    dr("Amount") = Convert.ToDouble(CType(.FindControl("TxtAmount"), HtmlInputText).Value)
                    incrTotAmount = Convert.ToDouble(incrTotAmount) + Convert.ToDouble(CType(.FindControl("TxtAmount"), HtmlInputText).Value)
                    dr("TotalAmount") = incrTotAmount
                    dr("UnitAmount") = CType(.FindControl("HidUnitAmount"), HtmlInputHidden).Value
                    ' Only a new row is appended; an edited row already belongs to the table. The
                    ' test uses the footer medicine code and runs before the remaining fields are
                    ' set, which is fine because the row is updated by reference.
                    If dt.Select("MedicineCode='" & CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value & "'").Count = 0 Then
                        dt.Rows.Add(dr)
                    End If
                    ' A row entered by hand has an empty footer template marker and is stamped
                    ' "0". With a marker present, the row keeps its previous template value.
                    If CType(.FindControl("hidFooterTemplate"), HtmlInputHidden).Value = "" Then
                        dr("template") = "0"

                    End If
                    dr("Loose") = CType(.FindControl("TxtLoose"), HtmlInputText).Value
                    dr("BreakQTY") = CType(.FindControl("hidbreakableQty"), HtmlInputHidden).Value
                    dr("Breakable") = CType(.FindControl("hidbreakable"), HtmlInputHidden).Value
                    dr("MrpType") = CType(.FindControl("hidMrpTypeF"), HtmlInputHidden).Value
                    dr("Strip") = CType(.FindControl("hidStripF"), HtmlInputHidden).Value
                    dr("Pack") = CType(.FindControl("hidPackF"), HtmlInputHidden).Value
                End With
                dt.AcceptChanges()
                RptAddItems.DataSource = dt
                RptAddItems.DataBind()


                ' This snapshot is what FillCommonMed restores when it refuses to overwrite
                ' manually added lines.
                Session("Temp") = dt
                Session("PrevTemplateCode") = hidCommnmedCode.Value
                Session("PrevTemplateName") = txtCommonMed.Value
                incrTotAmount = 0.0
                ' The footer total is recomputed after binding from the visible lines only. The
                ' "#.00" format gives "12.50" for 12.5 and ".00" for zero.
                For i As Integer = 0 To RptAddItems.Items.Count - 1
                    If CType(RptAddItems.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value = "0" Then
                        incrTotAmount = Convert.ToSingle(incrTotAmount) + Convert.ToSingle(CType(RptAddItems.Items(i).FindControl("hidAmount"), HtmlInputHidden).Value)
                    Else
                        incrTotAmount = Convert.ToSingle(incrTotAmount)
                    End If
                Next
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("tdtotal"), System.Web.UI.HtmlControls.HtmlTableCell).InnerHtml = incrTotAmount.ToString("#.00")
                End With
                RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()

                ' The marker btSave_Click checks before saving. pmr and RmrkSow restore
                ' client-side display state after the postback.
                Me.ViewState.Add("Added", "Y")
                chk.RunScript(Me, "pmr();", False)
                chk.RunScript(Me, "RmrkSow();", False)

            ' Copies the clicked line, matched by hidItemSlno, into the footer inputs, including
            ' its hidden codes and ItemSlno. hdnMode "E" tells the next AddRow to update that line
            ' instead of adding a new one. FillRpt_pharmacy runs first so the footer dropdown has
            ' items to select from.
            Case "EditItem"
                hdnMode.Value = "E"
                With RptAddItems

                    dt.Clear()
                    For iCount As Integer = 0 To RptAddItems.Items.Count - 1
                        If e.CommandArgument = CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value Then


                            FillRpt_pharmacy()
                            With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                                dr = dt.NewRow()
                                ItemSlno = ItemSlno + 1
                                dr("Slno") = ItemSlno
                                CType(.FindControl("TxtGenericName"), HtmlInputText).Value = (CType(RptAddItems.Items(iCount).FindControl("hidGenericName"), HtmlInputHidden).Value)
                                CType(.FindControl("hidFootGenericCode"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidGenericCode"), HtmlInputHidden).Value)
                                CType(.FindControl("TxtMedicineName"), HtmlInputText).Value = (CType(RptAddItems.Items(iCount).FindControl("hidMedicineName"), HtmlInputHidden).Value).Trim
                                CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidMedicineCode"), HtmlInputHidden).Value)
                                CType(.FindControl("DdlPharmasyrpt"), DropDownList).SelectedItem.Text = (CType(RptAddItems.Items(iCount).FindControl("hidphname"), HtmlInputHidden).Value).Trim
                                CType(.FindControl("DdlPharmasyrpt"), DropDownList).SelectedValue = (CType(RptAddItems.Items(iCount).FindControl("hidphcode"), HtmlInputHidden).Value)
                                CType(.FindControl("TxtQty"), HtmlInputText).Value = (CType(RptAddItems.Items(iCount).FindControl("hidQty"), HtmlInputHidden).Value)
                                CType(.FindControl("hidFootQty"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidQty"), HtmlInputHidden).Value)
                                CType(.FindControl("TxtAmount"), HtmlInputText).Value = (CType(RptAddItems.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                                CType(.FindControl("HidUnitAmount"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                                CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value)
                                CType(.FindControl("hidFooterTemplate"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidTemplate"), HtmlInputHidden).Value)
                                CType(.FindControl("TxtLoose"), HtmlInputText).Value = (CType(RptAddItems.Items(iCount).FindControl("hidLoose"), HtmlInputHidden).Value)
                                CType(.FindControl("hidbreakableQty"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidBreakQty"), HtmlInputHidden).Value)
                                CType(.FindControl("hidbreakable"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidBreakableitem"), HtmlInputHidden).Value)
                                CType(.FindControl("hidMrpTypeF"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidMrpType"), HtmlInputHidden).Value)
                                CType(.FindControl("hidPackF"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidPack"), HtmlInputHidden).Value)
                                CType(.FindControl("hidStripF"), HtmlInputHidden).Value = (CType(RptAddItems.Items(iCount).FindControl("hidStrip"), HtmlInputHidden).Value)
                            End With

                        End If

                    Next
                    RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()
                End With
                chk.RunScript(Me, "pmr();", False)
                chk.RunScript(Me, "RmrkSow();", False)
                chk.RunScript(Me, "ValidateBreakable();", False)
            Case "DeleteItem"
                With RptAddItems
                    dt.Clear()
                    For iCount As Integer = 0 To RptAddItems.Items.Count - 1
                        If e.CommandArgument <> CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value Or CType(.Items(iCount).FindControl("hidSaved"), HtmlInputHidden).Value = 1 Then
                            dr = dt.NewRow()
                            ItemSlno = ItemSlno + 1
                            dr("Slno") = ItemSlno
                            dr("Generic") = (CType(.Items(iCount).FindControl("hidGenericName"), HtmlInputHidden).Value)
                            dr("GenericCode") = (CType(.Items(iCount).FindControl("hidGenericCode"), HtmlInputHidden).Value)
                            dr("Medicine") = (CType(.Items(iCount).FindControl("hidMedicineName"), HtmlInputHidden).Value)
                            dr("MedicineCode") = (CType(.Items(iCount).FindControl("hidMedicineCode"), HtmlInputHidden).Value)
                            dr("PharmacyName") = (CType(.Items(iCount).FindControl("hidphname"), HtmlInputHidden).Value)
                            dr("PharmacyCode") = (CType(.Items(iCount).FindControl("hidphcode"), HtmlInputHidden).Value)
                            dr("Qty") = (CType(.Items(iCount).FindControl("hidQty"), HtmlInputHidden).Value)
                            dr("Amount") = Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                            dr("UnitAmount") = (CType(.Items(iCount).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                            dr("Saved") = (CType(.Items(iCount).FindControl("hidSaved"), HtmlInputHidden).Value)
                            dr("Edited") = (CType(.Items(iCount).FindControl("hidEdited"), HtmlInputHidden).Value)
                            dr("template") = (CType(.Items(iCount).FindControl("hidTemplate"), HtmlInputHidden).Value)
                            If e.CommandArgument = CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value And CType(.Items(iCount).FindControl("hidSaved"), HtmlInputHidden).Value = 1 Then
                                dr("Removed") = 1
                            Else
                                dr("Removed") = (CType(.Items(iCount).FindControl("hidRemoved"), HtmlInputHidden).Value)
                            End If
                            dr("ItemSlno") = (CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value)
                            'In order to maintain the ItemSlno
                            ItemSlnoDelete = dr("ItemSlno")
                            dr("BILLNO") = (CType(.Items(iCount).FindControl("hidbillNo"), HtmlInputHidden).Value)
                            totalamt = Convert.ToDouble(totalamt) + Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                            dr("Loose") = (CType(.Items(iCount).FindControl("hidLoose"), HtmlInputHidden).Value)
                            dr("BreakQTY") = (CType(.Items(iCount).FindControl("hidBreakQty"), HtmlInputHidden).Value)
                            dr("Breakable") = (CType(.Items(iCount).FindControl("hidBreakableitem"), HtmlInputHidden).Value)
                            dr("MrpType") = (CType(.Items(iCount).FindControl("hidMrpType"), HtmlInputHidden).Value)
                            dr("Strip") = (CType(.Items(iCount).FindControl("hidStrip"), HtmlInputHidden).Value)
                            dr("Pack") = (CType(.Items(iCount).FindControl("hidPack"), HtmlInputHidden).Value)
                            dt.Rows.Add(dr)
                        End If

                    Next

                End With
                dt.AcceptChanges()
                RptAddItems.DataSource = dt
                RptAddItems.DataBind()
                ' The sum excludes removed lines. DBNull, when nothing is left, shows as "0.00";
                ' other totals show unformatted, for example "80".
                Dim tot As Object = dt.Compute("SUM(Amount)", "Removed <> '1'")
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("tdtotal"), System.Web.UI.HtmlControls.HtmlTableCell).InnerHtml = IIf(IsDBNull(tot), "0.00", tot)
                End With
                RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()
                chk.RunScript(Me, "pmr();", False)
                chk.RunScript(Me, "RmrkSow();", False)
            ' Blanks every footer input and hidden field, including the template marker and the
            ' breakable data, and rebinds the footer pharmacy list.
            Case "ClearItem"
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("hidFootGenericCode"), HtmlInputHidden).Value = ""
                    CType(.FindControl("TxtGenericName"), HtmlInputText).Value = ""
                    CType(.FindControl("TxtMedicineName"), HtmlInputText).Value = ""
                    CType(.FindControl("hidFootMedicineCode"), HtmlInputHidden).Value = ""
                    FillRpt_pharmacy()
                    CType(.FindControl("TxtQty"), HtmlInputText).Value = ""
                    CType(.FindControl("hidFootQty"), HtmlInputHidden).Value = ""
                    CType(.FindControl("TxtAmount"), HtmlInputText).Value = ""
                    CType(.FindControl("HidUnitAmount"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidFooterTemplate"), HtmlInputHidden).Value = ""
                    CType(.FindControl("TxtLoose"), HtmlInputText).Value = ""
                    CType(.FindControl("hidbreakableQty"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidbreakable"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidMrpTypeF"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidStripF"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidPackF"), HtmlInputHidden).Value = ""


                End With

                RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()
                chk.RunScript(Me, "pmr();", False)
                chk.RunScript(Me, "RmrkSow();", False)
        End Select
        ' Runs after every command that reaches the end of the Select. An early Exit Sub skips it,
        ' and the footer dropdown then keeps its posted items.
        FillRpt_pharmacy()
    End Sub

    ''' <summary>
    ''' If the footer still holds a picked medicine, a click of the footer add button is simulated
    ''' first. The request is saved only if that AddRow succeeded. "Added" is removed beforehand so
    ''' a value left from an earlier postback cannot count. Without a pending footer entry, at least
    ''' one line is required.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click

        If CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("hidFootMedicineCode"), HtmlInputHidden).Value <> "" Then
            Dim imgAdd As ImageButton = CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("imgAdd"), ImageButton)
            Dim ecmdEventargs As New CommandEventArgs(imgAdd.CommandName, imgAdd.CommandArgument)
            Dim ecmdRepEventArgs As New RepeaterCommandEventArgs(CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1), RepeaterItem), imgAdd, ecmdEventargs)
            Me.ViewState.Remove("Added")
            RptAddItems_ItemCommand(imgAdd, ecmdRepEventArgs)
            If Me.ViewState("Added") = "Y" Then
                SaveMedicineRequest()
            End If


        Else
            If RptAddItems.Items.Count = 0 Then
                _genfun.RunScript(Me, "ShowError('Warning',' Please Select Medicine');", False)
                CType(RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtMedicineName"), HtmlInputText).Focus()
                _genfun.RunScript(Me, "RmrkSow();", False)
                Exit Sub
            End If
            SaveMedicineRequest()
        End If
        priorityset()

        _genfun.RunScript(Me, "RmrkSow();", False)
    End Sub
    ''' <summary>
    ''' Toggles between the history and entry views based on the button's current text. Save is
    ''' hidden while the history is shown, and the change flag is reset either way.
    ''' </summary>
    Protected Sub btnView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnView.Click
        Dim GenFun As New GenFunction
        If btnView.Text = "View Previous" Then
            RptItemDetails.Visible = True
            RptAddItems.Visible = False
            btnView.Text = "Back"
            hdnChanged.Value = "0"
            btSave.Visible = False
        ElseIf btnView.Text = "Back" Then
            RptItemDetails.Visible = False
            RptAddItems.Visible = True
            btnView.Text = "View Previous"
            hdnChanged.Value = "0"
            btSave.Visible = True
        End If
        GenFun.RunScript(Me, "RmrkSow();", False)
    End Sub

    Protected Sub RptItemDetails_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles RptItemDetails.ItemDataBound

    End Sub

    ''' <summary>
    ''' "ViewRow" reopens a saved request for editing: its header values come from the history row's
    ''' hidden fields, FillRepeater loads its lines, and hdnedit "E" selects the edit rules in
    ''' SaveMedicineRequest. "RepeatMedicine" keeps the current entry lines and appends the ticked
    ''' lines of the chosen earlier request as new unsaved lines.
    ''' </summary>
    Protected Sub RptItemDetails_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles RptItemDetails.ItemCommand
        Dim i As Integer = 0
        Select Case e.CommandName
            Case "ViewRow"
                Dim objmedrequest As New IPMedicineRequestBLL
                Dim reqno As String = e.CommandArgument.ToString
                Dim outlet As String = ""
                Dim doctor As String = ""
                Dim priority As String = ""
                Dim disadv As String = ""
                Dim docname As String = ""
                Dim paymode As String = ""
                outlet = CType(e.Item.FindControl("hdnoutletCode"), HtmlInputHidden).Value
                doctor = CType(e.Item.FindControl("hdnDoctorCode"), HtmlInputHidden).Value
                priority = CType(e.Item.FindControl("hidPriority"), HtmlInputHidden).Value
                disadv = CType(e.Item.FindControl("hidDisAdvice"), HtmlInputHidden).Value
                docname = CType(e.Item.FindControl("hdndocName"), HtmlInputHidden).Value
                paymode = CType(e.Item.FindControl("hdnpaymode"), HtmlInputHidden).Value
                RptItemDetails.Visible = False
                RptAddItems.Visible = True
                LoadInPatientInfo(reqno, outlet, doctor, priority, disadv, docname, paymode)
                ' hdnBilled is cleared before FillRepeater, so RptAddItems_ItemDataBound decides
                ' afresh whether any loaded line is billed and whether Save stays enabled.
                hdnBilled.Value = ""
                FillRepeater(reqno)
                txtCommonMed.Value = ""
                btnView.Text = "View Previous"
                divtop.Visible = True
                ' Remarks are reloaded only when the request carries Remarks "Y".
                If Request("Remarks") = "Y" Then
                    txtremarks.InnerText = objmedrequest.GetMedRemarks(reqno)
                End If
                hdnedit.Value = "E"
                _genfun.RunScript(Me, "RmrkSow();", False)
                hdnedit.Value = "E"
                btnView.Text = "View Previous"
            Case "RepeatMedicine"
                Dim dtAddItems As New DataTable
                dtAddItems.Columns.Add("Slno")
                dtAddItems.Columns.Add("Generic")
                dtAddItems.Columns.Add("GenericCode")
                dtAddItems.Columns.Add("Medicine")
                dtAddItems.Columns.Add("MedicineCode")
                dtAddItems.Columns.Add("PharmacyName")
                dtAddItems.Columns.Add("PharmacyCode")
                dtAddItems.Columns.Add("Qty")
                dtAddItems.Columns.Add("Amount", System.Type.GetType("System.Double"))
                dtAddItems.Columns.Add("TotalAmount")
                dtAddItems.Columns.Add("ItemSlno")
                dtAddItems.Columns.Add("UnitAmount")
                dtAddItems.Columns.Add("BILLNO")
                dtAddItems.Columns.Add("Saved")
                dtAddItems.Columns.Add("Removed")
                dtAddItems.Columns.Add("Edited")
                dtAddItems.Columns.Add("template")
                dtAddItems.Columns.Add("Loose")
                dtAddItems.Columns.Add("BreakQTY")
                dtAddItems.Columns.Add("Breakable")
                dtAddItems.Columns.Add("MrpType")
                dtAddItems.Columns.Add("Strip")
                dtAddItems.Columns.Add("Pack")

                ' ItemSlno ends as the last existing line's ItemSlno, and appended lines continue
                ' from it. Example: last 4 with two ticked medicines gives 5 and 6. The counter i
                ' keeps Slno running across both loops.
                Dim ItemSlno As Integer = 0
                Dim totalamt As Double = 0.0
                Dim dtr As DataRow
                Dim idxrepeat As Integer
                With RptAddItems

                    dtAddItems.Clear()
                    For iCount As Integer = 0 To RptAddItems.Items.Count - 1
                        dtr = dtAddItems.NewRow()
                        i = i + 1
                        dtr("Slno") = i
                        dtr("Generic") = (CType(.Items(iCount).FindControl("hidGenericName"), HtmlInputHidden).Value)
                        dtr("GenericCode") = (CType(.Items(iCount).FindControl("hidGenericCode"), HtmlInputHidden).Value)
                        dtr("Medicine") = (CType(.Items(iCount).FindControl("hidMedicineName"), HtmlInputHidden).Value)
                        dtr("MedicineCode") = (CType(.Items(iCount).FindControl("hidMedicineCode"), HtmlInputHidden).Value)
                        dtr("PharmacyCode") = (CType(.Items(iCount).FindControl("hidphcode"), HtmlInputHidden).Value)
                        dtr("PharmacyName") = (CType(.Items(iCount).FindControl("hidphname"), HtmlInputHidden).Value)
                        dtr("Qty") = (CType(.Items(iCount).FindControl("hidQty"), HtmlInputHidden).Value)
                        dtr("Amount") = Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                        totalamt = Convert.ToDouble(totalamt) + Convert.ToDouble(CType(.Items(iCount).FindControl("hidAmount"), HtmlInputHidden).Value)
                        dtr("TotalAmount") = totalamt
                        dtr("Saved") = (CType(.Items(iCount).FindControl("hidSaved"), HtmlInputHidden).Value)
                        dtr("Removed") = (CType(.Items(iCount).FindControl("hidRemoved"), HtmlInputHidden).Value)
                        dtr("Edited") = (CType(.Items(iCount).FindControl("hidEdited"), HtmlInputHidden).Value)
                        dtr("ItemSlno") = (CType(.Items(iCount).FindControl("hidItemSlno"), HtmlInputHidden).Value)
                        dtr("UnitAmount") = (CType(.Items(iCount).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                        dtr("template") = (CType(.Items(iCount).FindControl("hidTemplate"), HtmlInputHidden).Value)
                        'In order to maintain the ItemSlno
                        ItemSlno = dtr("ItemSlno")
                        dtr("BILLNO") = (CType(.Items(iCount).FindControl("hidbillNo"), HtmlInputHidden).Value)
                        dtr("Loose") = (CType(.Items(iCount).FindControl("hidLoose"), HtmlInputHidden).Value)
                        dtr("BreakQTY") = (CType(.Items(iCount).FindControl("hidBreakQty"), HtmlInputHidden).Value)
                        dtr("Breakable") = (CType(.Items(iCount).FindControl("hidBreakableitem"), HtmlInputHidden).Value)
                        dtr("MrpType") = (CType(.Items(iCount).FindControl("hidMrpType"), HtmlInputHidden).Value)
                        dtr("Strip") = (CType(.Items(iCount).FindControl("hidStrip"), HtmlInputHidden).Value)
                        dtr("Pack") = (CType(.Items(iCount).FindControl("hidPack"), HtmlInputHidden).Value)

                        dtAddItems.Rows.Add(dtr)
                    Next
                End With
                Dim ReqNo As String = (CType(e.CommandArgument, String))
                For idxrepeat = 0 To RptItemDetails.Items.Count - 1
                    If ReqNo = (CType(RptItemDetails.Items(idxrepeat).FindControl("hidReqNo"), HtmlInputHidden).Value) Then
                        Dim rpt1 As Repeater
                        rpt1 = CType(RptItemDetails.Items(idxrepeat).FindControl("rptr_MedDetail"), Repeater)
                        With rpt1
                            Dim idx As Integer
                            For idx = 0 To rpt1.Items.Count - 1
                                If (CType(rpt1.Items(idx).FindControl("chkselectMed"), HtmlInputCheckBox).Checked = True) Then
                                    ' A ticked medicine already in the entry list is skipped.
                                    ' Appended lines use the header pharmacy, are marked as manual
                                    ' (template "0"), unsaved and unbilled, and carry over the old
                                    ' quantity and amount.
                                    If (dtAddItems.Select("MedicineCode='" & (CType(rpt1.Items(idx).FindControl("hidMedicineCode"), HtmlInputHidden).Value) & "'").Count = 0) Then
                                        dtr = dtAddItems.NewRow
                                        i = i + 1
                                        dtr("Slno") = i
                                        dtr("Generic") = (CType(rpt1.Items(idx).FindControl("hidGenericName"), HtmlInputHidden).Value)
                                        dtr("GenericCode") = (CType(rpt1.Items(idx).FindControl("hidGenericCode"), HtmlInputHidden).Value)
                                        dtr("Medicine") = (CType(rpt1.Items(idx).FindControl("hidMedicineName"), HtmlInputHidden).Value)
                                        dtr("MedicineCode") = (CType(rpt1.Items(idx).FindControl("hidMedicineCode"), HtmlInputHidden).Value)
                                        dtr("PharmacyName") = DdlPharmasy.SelectedItem
                                        dtr("PharmacyCode") = DdlPharmasy.SelectedValue
                                        dtr("Qty") = (CType(rpt1.Items(idx).FindControl("hidQty"), HtmlInputHidden).Value)
                                        dtr("Amount") = Convert.ToDouble(CType(rpt1.Items(idx).FindControl("hidAmount"), HtmlInputHidden).Value)
                                        totalamt = Convert.ToDouble(totalamt) + Convert.ToDouble(CType(rpt1.Items(idx).FindControl("hidAmount"), HtmlInputHidden).Value)
                                        dtr("TotalAmount") = totalamt
                                        dtr("Saved") = 0
                                        dtr("Removed") = 0
                                        dtr("Edited") = 0
                                        dtr("ItemSlno") = ItemSlno + 1
                                        dtr("UnitAmount") = (CType(rpt1.Items(idx).FindControl("hidUnitAmount"), HtmlInputHidden).Value)
                                        dtr("template") = "0"
                                        dtr("BILLNO") = "N"
                                        dtr("Loose") = (CType(rpt1.Items(idx).FindControl("hidLoose"), HtmlInputHidden).Value)
                                        dtr("BreakQTY") = (CType(rpt1.Items(idx).FindControl("hidBreakQty"), HtmlInputHidden).Value)
                                        dtr("Breakable") = (CType(rpt1.Items(idx).FindControl("hidBreakableitem"), HtmlInputHidden).Value)
                                        dtr("MrpType") = (CType(rpt1.Items(idx).FindControl("hidMrpType"), HtmlInputHidden).Value)
                                        dtr("Strip") = (CType(rpt1.Items(idx).FindControl("hidStrip"), HtmlInputHidden).Value)
                                        dtr("Pack") = (CType(rpt1.Items(idx).FindControl("hidPack"), HtmlInputHidden).Value)
                                        dtAddItems.Rows.Add(dtr)
                                        ItemSlno = ItemSlno + 1

                                    End If
                                End If
                            Next


                        End With
                    End If
                Next

                dtAddItems.AcceptChanges()
                RptAddItems.DataSource = dtAddItems
                RptAddItems.DataBind()
                RptItemDetails.Visible = False
                RptAddItems.Visible = True
                btnView.Text = "View Previous"
                divtop.Visible = True

                _genfun.RunScript(Me, "RmrkSow();", False)
                hdnedit.Value = ""
                FillRpt_pharmacy()
                ' Nothing for a Decimal is 0, so the sum starts at zero. Only visible lines count,
                ' formatted with "#.00".
                Dim totl As Decimal = Nothing
                Dim idxamt As Integer
                For idxamt = 0 To RptAddItems.Items.Count - 1

                    If (CType(RptAddItems.Items(idxamt).FindControl("hidRemoved"), HtmlInputHidden).Value = "0") Then
                        totl = totl + Convert.ToSingle(CType(RptAddItems.Items(idxamt).FindControl("hidAmount"), HtmlInputHidden).Value)
                    Else
                        totl = Convert.ToSingle(totl)
                    End If
                Next
                With RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0)
                    CType(.FindControl("tdtotal"), System.Web.UI.HtmlControls.HtmlTableCell).InnerHtml = totl.ToString("#.00")
                End With

                RptAddItems.Controls(RptAddItems.Controls.Count - 1).Controls(0).FindControl("TxtGenericName").Focus()
                ' Marks the list as changed so that a later btSave_Click in the same postback
                ' would treat the add as complete.
                Me.ViewState.Add("Added", "Y")
                _genfun.RunScript(Me, "pmr();", False)
                _genfun.RunScript(Me, "RmrkSow();", False)
        End Select
        ' Every command on the history repeater resets the change flag and shows Save again.
        hdnChanged.Value = "0"
        btSave.Visible = True

    End Sub

    ''' <summary>
    ''' Removed lines are bound but hidden, so their hidden fields keep travelling with the
    ''' repeater. hdnBilled is sticky: the first billed line sets it, and every later item then
    ''' keeps Save disabled. An empty list leaves Save untouched.
    ''' </summary>
    Protected Sub RptAddItems_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles RptAddItems.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            If CType(e.Item.FindControl("hidRemoved"), HtmlInputHidden).Value = 1 Then
                e.Item.Visible = False
            End If
            If CType(e.Item.FindControl("hidbillNo"), HtmlInputHidden).Value = "Y" Then
                hdnBilled.Value = "Y"
            End If
            If hdnBilled.Value = "Y" Then
                btSave.Enabled = False
            Else
                btSave.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Shows the entry view and rebuilds it from the selected template; the template code is
    ''' expected in hidCommnmedCode.
    ''' </summary>
    Protected Sub btndummy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndummy.Click
        Dim GenFun As New GenFunction
        RptAddItems.Visible = True
        RptItemDetails.Visible = False
        FillCommonMed()
        GenFun.RunScript(Me, "RmrkSow();", False)

    End Sub
    ''' <summary>
    ''' Sets two rights flags for the page. hdnDelete follows the user's Delete right on the MRCAN
    ''' menu when that menu exists, and is "Y" when it does not. hdnLooseQtyOnly becomes "Y" when
    ''' ALLOW_LOOSE_ONLY_FOR_BREAKABLE_ITEM appears in the user's PB menu entries; this method never
    ''' sets it back to another value. FillRepeater calls it before hiding delete buttons.
    ''' </summary>
    Private Sub EditDelRights()
        Dim MenuBLL As New MenuBLL
        Dim dt1 As New DataTable
        Dim userdr As UserRightsDto
        Dim conobj As UserProfileDAL
        userdr = New UserRightsDto
        conobj = New UserProfileDAL
        Dim dt2 As DataTable

        If hdnDelete.Value = "" Then
            hdnDelete.Value = "Y"
        End If

        ' The menu lookup by unique id decides whether the MRCAN right applies at all. No row
        ' means deletion is allowed.
        dt1 = (New MenuBLL).GetMenuFromUniqId("MRCAN", "")
        If dt1.Rows.Count > 0 Then
            userdr = conobj.GetUserRightsByUniqueid(Session("UserCode"), "NS", "MRCAN", Session("HoCode"))
            If userdr.Delete Then
                hdnDelete.Value = "Y"
            Else
                hdnDelete.Value = "N"
            End If
        Else
            hdnDelete.Value = "Y"
        End If

        dt2 = New DataTable
        ' Unlike Page_Load's menu check, this one reads the PB module. It only matters for
        ' AddRow's choice of which field a blank-quantity warning points at.
        dt2 = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "PB", "S", "")
        If dt2.Rows.Count > 0 Then
            For i As Integer = 0 To dt2.Rows.Count - 1
                If dt2.Rows(i)("CMENU_UNIQUEID").ToString = "ALLOW_LOOSE_ONLY_FOR_BREAKABLE_ITEM" Then
                    hdnLooseQtyOnly.Value = "Y"
                End If
            Next
        End If

    End Sub
End Class
