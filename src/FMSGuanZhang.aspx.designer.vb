Option Strict On
Option Explicit On


Partial Public Class FMSGuanZhang
    
    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''txtZhangqi 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents txtZhangqi As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''dtCloseDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents dtCloseDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    
    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton
    
    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
