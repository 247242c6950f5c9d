Option Strict On
Option Explicit On


Partial Public Class CRMAgreementRec

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCRMAgreementNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCRMAgreementNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtAgreementTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtAgreementTitle As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCRMAgreementName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCRMAgreementName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerContractNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCustomerContractNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctAgreementNameType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctAgreementNameType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCRMAgreementType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCRMAgreementType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtCRMOriginalAgreementNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCRMOriginalAgreementNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtDeadlineDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDeadlineDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtDeadlineEndDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDeadlineEndDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtDelayDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDelayDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtAgreementIndexNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAgreementIndexNew As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAgreementIndex control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAgreementIndex As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomerPersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomerPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAgreementCategory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctAgreementCategory As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCRMBaseNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCRMBaseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCRMProObjectNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCRMProObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtUnifiedsocialCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtUnifiedsocialCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtContactor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtContactor As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctContractStates control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctContractStates As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCRMContractTemplate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCRMContractTemplate As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctPaymentMethod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctPaymentMethod As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctRates control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctRates As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtAnticipatedProfit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtAnticipatedProfit As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSalesAffiliatedNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtSalesAffiliatedNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAgreementRange control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctAgreementRange As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCompanyNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSessionNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtIntroductory control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtIntroductory As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtApecialRequirements control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtApecialRequirements As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMakingPersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLastpersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtLastpersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtLastDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CtlTabExt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
End Class
