Option Strict On
Option Explicit On


Partial Public Class SysEDITypeRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''nmEDIOpTypeIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmEDIOpTypeIdx As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtEDIOpMethod 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEDIOpMethod As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtEDIOpTypeName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEDIOpTypeName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctMTInOutType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMTInOutType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtMTSendURL 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTSendURL As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMTSendParaData 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTSendParaData As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMTSendParaOther 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTSendParaOther As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtMTEDIUid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTEDIUid As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMTEDIPwd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTEDIPwd As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtMTEDINote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMTEDINote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改: 将字段声明从设计器移动到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
