Partial Public Class CRMAgreementRecBC

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCRMAgreementNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMAgreementNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtAgreementTitle 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgreementTitle As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCRMAgreementName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMAgreementName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerContractNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerContractNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctAgreementNameType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAgreementNameType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCRMAgreementType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCRMAgreementType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtCRMOriginalAgreementNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMOriginalAgreementNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtDeadlineDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtDeadlineDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtDeadlineEndDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtDeadlineEndDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtDelayDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtDelayDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtAgreementIndexNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAgreementIndexNew As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAgreementIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAgreementIndex As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomerPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAgreementCategory 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAgreementCategory As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCRMBaseNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCRMBaseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCRMProObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCRMProObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtUnifiedsocialCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtUnifiedsocialCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtContactor As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctContractStates 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctContractStates As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCRMContractTemplate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCRMContractTemplate As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctPaymentMethod 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPaymentMethod As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctRates 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctRates As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtAnticipatedProfit 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAnticipatedProfit As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSalesAffiliatedNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesAffiliatedNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAgreementRange 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAgreementRange As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCompanyNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSessionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtIntroductory 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtIntroductory As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtApecialRequirements 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtApecialRequirements As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLastpersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLastpersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtLastDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

End Class
