Option Strict On
Option Explicit On

Partial Public Class BRIVEVIOPage

    '''<summary>
    '''SelectFile controls.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SelectFile As Global.System.Web.UI.HtmlControls.HtmlInputFile

    '''<summary>
    '''BtnSave controls.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
