Option Strict On
Option Explicit On


Partial Public Class TMSTest

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtChkObject 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtChkObject As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctStatementType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctStatementType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
