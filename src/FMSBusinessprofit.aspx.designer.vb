Option Strict On
Option Explicit On


Partial Public Class FMSBusinessprofit

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致行为改变，或者如果重新生成代码，则修改将丢失。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''CtlQuery1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致行为改变，或者如果重新生成代码，则修改将丢失。
    '''</remarks>
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery

    '''<summary>
    '''CtlListViewMy1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致行为改变，或者如果重新生成代码，则修改将丢失。
    '''</remarks>
    Protected WithEvents CtlListViewMy1 As Global.AWWebSvrCtl.CustomControls.CtlListViewMy
End Class
