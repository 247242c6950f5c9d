Option Strict On
Option Explicit On


Partial Public Class WMSInItemMultiQuickGroup

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtLocationNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents mtLocationNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctllistview1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents Ctllistview1 As Global.AWWebSvrCtl.CustomControls.CtlListView

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CtlGridEdit1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致出现意外行为。
    '''</remarks>
    Protected WithEvents CtlGridEdit1 As Global.AWWebSvrCtl.CustomControls.CtlGridEdit
End Class
