Partial Class NS_MedicineRequest

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''divLoadMessage control.
    '''</summary>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''reasontxt control.
    '''</summary>
    Protected WithEvents reasontxt As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''btnSubmit control.
    '''</summary>
    Protected WithEvents btnSubmit As Global.System.Web.UI.HtmlControls.HtmlInputSubmit

    '''<summary>
    '''hidreason control.
    '''</summary>
    Protected WithEvents hidreason As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnEntryFrom control.
    '''</summary>
    Protected WithEvents hdnEntryFrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnScCode control.
    '''</summary>
    Protected WithEvents hdnScCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnInSSlno control.
    '''</summary>
    Protected WithEvents hdnInSSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnhasRemove control.
    '''</summary>
    Protected WithEvents hdnhasRemove As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnDelete control.
    '''</summary>
    Protected WithEvents hdnDelete As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnLooseQtyOnly control.
    '''</summary>
    Protected WithEvents hdnLooseQtyOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''divLbl_pId control.
    '''</summary>
    Protected WithEvents divLbl_pId As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_PatientName control.
    '''</summary>
    Protected WithEvents divLbl_PatientName As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_IpNo control.
    '''</summary>
    Protected WithEvents divLbl_IpNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_AdmitDate control.
    '''</summary>
    Protected WithEvents divLbl_AdmitDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_NursingStation control.
    '''</summary>
    Protected WithEvents divLbl_NursingStation As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_RoomType control.
    '''</summary>
    Protected WithEvents divLbl_RoomType As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Room control.
    '''</summary>
    Protected WithEvents Div_Room As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLbl_BedNo control.
    '''</summary>
    Protected WithEvents divLbl_BedNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Patinetoutcontainer control.
    '''</summary>
    Protected WithEvents Patinetoutcontainer As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Div_Med_Req_No control.
    '''</summary>
    Protected WithEvents Div_Med_Req_No As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hidPrevSlno control.
    '''</summary>
    Protected WithEvents hidPrevSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''RqstNoConatiner control.
    '''</summary>
    Protected WithEvents RqstNoConatiner As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtDocName control.
    '''</summary>
    Protected WithEvents txtDocName As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''HidDocCode control.
    '''</summary>
    Protected WithEvents HidDocCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtCommonMed control.
    '''</summary>
    Protected WithEvents txtCommonMed As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''hidCommnmedCode control.
    '''</summary>
    Protected WithEvents hidCommnmedCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''AdviceDuschargeLabel control.
    '''</summary>
    Protected WithEvents AdviceDuschargeLabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''chkadvondis control.
    '''</summary>
    Protected WithEvents chkadvondis As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''AdviceDuschargecheckbox control.
    '''</summary>
    Protected WithEvents AdviceDuschargecheckbox As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divtop control.
    '''</summary>
    Protected WithEvents divtop As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DdlPrioriytStat control.
    '''</summary>
    Protected WithEvents DdlPrioriytStat As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''div_ReqDate control.
    '''</summary>
    Protected WithEvents div_ReqDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DdlPharmasy control.
    '''</summary>
    Protected WithEvents DdlPharmasy As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''divpaymentmodetxt control.
    '''</summary>
    Protected WithEvents divpaymentmodetxt As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdnPaymentMode control.
    '''</summary>
    Protected WithEvents hdnPaymentMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnBlockIPCredit control.
    '''</summary>
    Protected WithEvents hdnBlockIPCredit As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Ddlpaymentmode control.
    '''</summary>
    Protected WithEvents Ddlpaymentmode As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''divpaymentmodeval control.
    '''</summary>
    Protected WithEvents divpaymentmodeval As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtremarks control.
    '''</summary>
    Protected WithEvents txtremarks As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DdlCommnMed control.
    '''</summary>
    Protected WithEvents DdlCommnMed As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''hdnChanged control.
    '''</summary>
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnMode control.
    '''</summary>
    Protected WithEvents hdnMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HidPrevReqNo control.
    '''</summary>
    Protected WithEvents HidPrevReqNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnErx control.
    '''</summary>
    Protected WithEvents hdnErx As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnBilled control.
    '''</summary>
    Protected WithEvents hdnBilled As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnedit control.
    '''</summary>
    Protected WithEvents hdnedit As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''RptAddItems control.
    '''</summary>
    Protected WithEvents RptAddItems As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''RptItemDetails control.
    '''</summary>
    Protected WithEvents RptItemDetails As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''btnView control.
    '''</summary>
    Protected WithEvents btnView As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btSave control.
    '''</summary>
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btndummy control.
    '''</summary>
    Protected WithEvents btndummy As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''MedicineRequest control.
    '''</summary>
    Protected WithEvents MedicineRequest As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
