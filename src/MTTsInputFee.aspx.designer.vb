Partial Public Class MTTsInputFee

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctFeeObjectType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFeeObjectType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtDefObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDefObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctInputFeeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctInputFeeType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtFeeTypeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFeeTypeNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCurrencyType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCurrencyType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCarType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmUnitPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctUnitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctUnitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctAccountType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAccountType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmUnitPriceCC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPriceCC As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctCreditDebitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCreditDebitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctTaxAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTaxAmount As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmStkFromDayCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmStkFromDayCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmStkToDayCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmStkToDayCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmDiscount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDiscount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMinFee 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMinFee As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctUnitType1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctUnitType1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFeePayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFeePayType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtFeeRule 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFeeRule As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能需要将其从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
