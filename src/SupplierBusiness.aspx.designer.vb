Option Strict On
Option Explicit On

Partial Public Class SupplierBusiness

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''CtlQuery1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery

    '''<summary>
    '''CtlListViewMy1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlListViewMy1 As Global.AWWebSvrCtl.CustomControls.CtlListViewMy
End Class
