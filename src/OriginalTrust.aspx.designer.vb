Option Strict On
Option Explicit On


Partial Public Class OriginalTrust

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''CtlText1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlMT1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlMT1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlMT2 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Ctlconst1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''Ctlconst2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Ctlconst2 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''Ctlconst3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Ctlconst3 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlMT3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlMT3 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlText3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText4 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText5 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlNumber1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlNumber1 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlNumber2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlNumber2 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlNumber3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlNumber3 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlNumber4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlNumber4 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlText15 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText15 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText16 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText16 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlText6 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
