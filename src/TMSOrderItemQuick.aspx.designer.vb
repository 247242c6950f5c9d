Option Strict On
Option Explicit On


Partial Public Class TMSOrderItemQuick

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致操作失败或未定义错误
    '''的行为。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtFeeGroupNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致操作失败或未定义错误
    '''的行为。
    '''</remarks>
    Protected WithEvents mtFeeGroupNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlGridEdit1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致操作失败或未定义错误
    '''的行为。
    '''</remarks>
    Protected WithEvents CtlGridEdit1 As Global.AWWebSvrCtl.CustomControls.CtlGridEdit

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致操作失败或未定义错误
    '''的行为。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致操作失败或未定义错误
    '''的行为。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
