Option Strict On
Option Explicit On


Partial Public Class BCOrderRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtBCOrderFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBCOrderFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtBCOrderObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBCOrderObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtBCOrderCargoNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBCOrderCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtBCOrderCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBCOrderCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtBCOrderDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtBCOrderDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctBCOrderOverFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctBCOrderOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtBCOrderOverPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBCOrderOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtBCOrderOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtBCOrderOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtBCOrderNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBCOrderNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmMakeCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMakeCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改前请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
