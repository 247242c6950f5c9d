Option Strict On
Option Explicit On


Partial Public Class WXMTCustomerRec

    '''<summary>
    '''Form1 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCustomerName 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCustomerType 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomerType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctValidFlag 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtAppID 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppID As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppSecret 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppSecret As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppToken 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppToken As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppEncodingAESKey 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppEncodingAESKey As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppNote 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppURL 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppURL As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEmailSvr 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEmailSvr As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEmailUID 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEmailUID As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEmailPWD 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEmailPWD As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomerNo 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtDataURL 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDataURL As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtAppWeiXinID 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppWeiXinID As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件。 自动生成。
    '''</summary>
    '''<remarks>
    '''修改之前，请先将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
