Partial Public Class MTMaterialRec

    '''<summary>
    '''Form2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form2 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtMaterialNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMaterialNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRemberCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRemberCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCargoCodeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoCodeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMaterialBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMaterialBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVendorCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVendorCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyerCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCargoStyleNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoStyleNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctDangerDocIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctDangerDocIndex As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtMaterialNameC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMaterialNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtStyleName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStyleName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLableName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLableName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtFatherNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFatherNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtStandarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStandarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMaterialNameE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMaterialNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmUnitPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctTolWtType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTolWtType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPackageStyle 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPackageStyle As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmPriceBuy 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPriceBuy As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmPriceSale 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPriceSale As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtBUName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBUName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmMinCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMinCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtSBUName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSBUName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSectionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSectionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmAlertMax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAlertMax As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmAlertMin 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAlertMin As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmNetWTCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmNetWTCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmPCSPerPallet 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPCSPerPallet As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmDensity 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDensity As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmVOLCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVOLCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLenCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLenCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmWidCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWidCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmHeiCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmHeiCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmKeepDay 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmKeepDay As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtMatLocationNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMatLocationNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMatHSCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMatHSCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMatCountryNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMatCountryNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmKeepTempliture 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmKeepTempliture As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtPackageColor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPackageColor As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCASCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCASCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctBizType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctBizType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctRiskManagement 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctRiskManagement As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtTranceCondition 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTranceCondition As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctMixPkgFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMixPkgFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctMixPackageType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMixPackageType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctUnitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctUnitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtUNNO 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtUNNO As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCustomType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmAlertPickMax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAlertPickMax As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtCargoDesc 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCargoDesc As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''chMaterialType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents chMaterialType As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''nmWTCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWTCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctSeriBarCodeFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSeriBarCodeFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctWholeFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctWholeFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmAlertPickMin 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAlertPickMin As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctSubLevel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSubLevel As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmOrderIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOrderIndex As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtTraderCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTraderCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtPackageNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPackageNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmPalletCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPalletCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctPickFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPickFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtMaterialNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMaterialNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmUnitPrice1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUnitPrice1 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtPackageNameC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPackageNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtPackageNameE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPackageNameE As Global.AWWebSvrCtl.CustomControls.CtlText


    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将该控件声明从设计器文件移动到隐藏的代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class 
