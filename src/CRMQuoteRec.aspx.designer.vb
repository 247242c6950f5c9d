Partial Public Class CRMQuoteRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtQuotedPriceCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtQuotedPriceCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtQuotedPriceTitle 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtQuotedPriceTitle As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCRMAgreementNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCRMAgreementNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctQuotedPriceStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctQuotedPriceStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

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
    '''mtSalesContactsNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesContactsNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCompanyNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCompanyNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCRMContactNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCRMContactNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtPosition 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPosition As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtQuotedPriceDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtQuotedPriceDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtValidityDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtValidityDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtApprovalPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtApprovalPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtAuditContent 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAuditContent As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmVATTaz 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVATTaz As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctQuotationType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctQuotationType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSiteNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSiteNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtConsignee 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtConsignee As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtQuotedPriceContent 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtQuotedPriceContent As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtQuotationNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtQuotationNote As Global.AWWebSvrCtl.CustomControls.CtlText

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
