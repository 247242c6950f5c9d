Option Strict On
Option Explicit On


Partial Public Class FMSVoyageNewsRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtOrderBillID 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillID As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVessleName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVessleName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVoyageNumber 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVoyageNumber As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtVoyageSituation 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtVoyageSituation As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtArriveDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtArriveDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctVoyageType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVoyageType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtLatestPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLatestPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadingPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadingPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDeliveryPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeliveryPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtLatestDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtLatestDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtVoyageNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVoyageNote As Global.AWWebSvrCtl.CustomControls.CtlText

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
