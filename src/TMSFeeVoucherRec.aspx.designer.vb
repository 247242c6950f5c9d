Option Strict On
Option Explicit On


Partial Public Class TMSFeeVoucherRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtVoucherCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctVoucherType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVoucherType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtSubVoucherCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctVoucherStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVoucherStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmVPayFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVPayFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtVoucherObjNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVoucherObjNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtVoucherBankNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVoucherBankNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtVInitFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVInitFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctVInitCurrType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVInitCurrType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmUSDExchangRate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUSDExchangRate As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctVoucherFinType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVoucherFinType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmVPayMakeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVPayMakeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtVPayMakeCreditAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVPayMakeCreditAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmVOverFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVOverFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmVBankFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVBankFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtVoucherDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtVoucherDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctVoucherBizType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVoucherBizType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctVCdtDbtType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVCdtDbtType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtVoucherNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVoucherNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctVPayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVPayType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtVOverCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVOverCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtVOverPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctVOverFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtVOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtVOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它要改为将字段声明从设计器文件
    '''移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
