Partial Public Class FMSLSOrderItemRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtPOSONo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPOSONo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMatnrNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMatnrNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCargoNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmOrderQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOrderQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOrderNetWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOrderNetWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtPackageNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPackageNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCurrencyType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCurrencyType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmUnitPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmRalUnitPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmRalUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTolAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTolAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOrderVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOrderVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtUNO 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtUNO As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''MTOrgCountryNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents MTOrgCountryNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtClassNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtClassNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDNSNNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDNSNNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctUnitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctUnitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtInvoCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtInvoCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtShipmentNumber 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipmentNumber As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDeliveryNumber 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDeliveryNumber As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmShippedQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmShippedQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtCargoNameE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCargoName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtGRemarks 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtGRemarks As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
