Option Strict On
Option Explicit On


Partial Public Class CRMTaskRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCRMTaskNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMTaskNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCRMTaskNameC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMTaskNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCRMTaskNameE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCRMTaskNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRemberCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRemberCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTaskContent 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTaskContent As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctTaskCondition 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTaskCondition As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCRMProObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCRMProObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtTaskFunctionaryNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtTaskFunctionaryNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtTaskBeginDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtTaskBeginDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtTaskoverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtTaskoverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingdate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingdate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLastpersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLastpersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtLastDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
