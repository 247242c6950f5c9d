Option Strict On
Option Explicit On

Partial Public Class FMSHBLChangeFlagRec

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctMatchFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctMatchFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtMatchDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtMatchDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMatchPersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtMatchPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctReservationFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctReservationFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtReservationDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtReservationDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtReservationPersonName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtReservationPersonName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctFinFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctFinFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFinDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtFinDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtFinPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtFinPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
End Class
