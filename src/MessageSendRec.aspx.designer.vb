Option Strict On
Option Explicit On

Partial Public Class MessageSendRec

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtSubstract 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubstract As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtContent 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtContent As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmLevelCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLevelCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctMessageType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMessageType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtValidToDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtValidToDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtMsgNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMsgNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtHTMLLink 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtHTMLLink As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctAutoDelFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAutoDelFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctMSGStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMSGStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtValidFromDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtValidFromDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlListView1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlListView1 As Global.AWWebSvrCtl.CustomControls.CtlListView

    '''<summary>
    '''CtlListView2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlListView2 As Global.AWWebSvrCtl.CustomControls.CtlListView

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnSend 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请先将控件的声明从设计器文件移至代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSend As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
