Option Strict On
Option Explicit On


Partial Public Class JobCostCenterExl5

    '''<summary>
    '''Head1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致将来生成代码中出现异常。
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致将来生成代码中出现异常。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
