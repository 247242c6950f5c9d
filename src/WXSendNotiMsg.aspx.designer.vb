Option Strict On
Option Explicit On

Partial Public Class WXSendNotiMsg
    
    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtTempletID 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTempletID As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLinkUrl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLinkUrl As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG0 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG0 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG4 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMSG5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMSG5 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSend1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSend1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSend 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSend As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
