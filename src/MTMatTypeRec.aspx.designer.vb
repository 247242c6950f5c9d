Option Strict On
Option Explicit On

Partial Public Class MTMatTypeRec

    '''<summary>
    '''Form1 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtMatTypeNo 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMatTypeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRemberCode 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRemberCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctValidFlag 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtMatTypeNameC 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMatTypeNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMatTypeNameE 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMatTypeNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtFatherNo 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFatherNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmMatAmount 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMatAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctLargeClassFlag 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctLargeClassFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctDeleteFlag 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctDeleteFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtMakingPersonNo 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtNote 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
