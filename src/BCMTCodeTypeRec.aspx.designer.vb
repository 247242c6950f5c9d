Option Strict On
Option Explicit On

Imports AWSysBase.Basic
Imports AWWebSvrCtl.CustomControls

Partial Public Class BCMTCodeTypeRec

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCodeVersion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeVersion As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCodeIndex control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeIndex As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmCodeCount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmCodeCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtCodeBegin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeBegin As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBelongIdx control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBelongIdx As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBelongVel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBelongVel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRemberCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRemberCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctValidFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtCodeNameC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCodeDescribe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeDescribe As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCodeNameE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCodeNote control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCodeValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCodeValue As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCodeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCodeType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlTabExt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
