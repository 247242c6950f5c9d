Partial Public Class FMSFeePreRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtFeeObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFeeObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtFeeMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFeeMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtFeeTypeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFeeTypeNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAccountType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAccountType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtFeeMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFeeMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCreditDebitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCreditDebitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctTaxRateType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTaxRateType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmUnitPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmUnit 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnit As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTotalFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTotalFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctCurrencyType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCurrencyType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmExchangeRate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmExchangeRate As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOrderFeeNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderFeeNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
