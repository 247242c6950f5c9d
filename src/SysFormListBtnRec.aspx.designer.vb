Option Strict On
Option Explicit On


Partial Public Class SysFormListBtnRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctInnerType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctInnerType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmInnerIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmInnerIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmFormListIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmFormListIndex As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctListBtnType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctListBtnType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtBtnName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBtnName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFunctionName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFunctionName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFunctionBody 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFunctionBody As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmBtnCaptionIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmBtnCaptionIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtBtnCaption 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBtnCaption As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmBtnTitleIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmBtnTitleIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtBtnTitle 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBtnTitle As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBtnWidth 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBtnWidth As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctDisableType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctDisableType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctPrvLockType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPrvLockType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtBtnNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBtnNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmOrderIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOrderIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmPrvBtnValIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPrvBtnValIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmPrvBtnBitIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPrvBtnBitIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctPrvShowFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPrvShowFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmMatchIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMatchIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtServerBody 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtServerBody As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVisibleBody 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVisibleBody As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtLatestDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtLatestDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
