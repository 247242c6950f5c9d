Option Strict On
Option Explicit On


Partial Public Class FMSTruckRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCarBillFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCarBillStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCarType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtTruckCarrierNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtTruckCarrierNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtDriverName1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDriverName1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDriverName2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDriverName2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLoadAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLoadAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDestAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDestAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtCarPreDepartDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarPreDepartDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtCarActDepartDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarActDepartDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtOpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOPDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOPDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtOPNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOPNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
