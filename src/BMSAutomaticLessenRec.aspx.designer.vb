Partial Public Class BMSAutomaticLessenRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''nmOverFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents nmOverFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtCommitDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents dtCommitDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtVoucherNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents txtVoucherNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能导致不正确的行为。
    '''如果重新生成代码，则会覆盖此更改。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
