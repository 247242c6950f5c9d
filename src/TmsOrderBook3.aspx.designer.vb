Partial Public Class TMSOrderBook

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtOrderBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtSubOderBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubOderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctOrderBillStatusType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderBillStatusType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtClassNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtClassNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSubDepNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSubDepNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctVANtype 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVANtype As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSubCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSubCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtOpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFixDocType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFixDocType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFixShippingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFixShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtShipperPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperPersonNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtShipperTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtShipperFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtStockDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStockDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLoadProvinceNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadCityNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadAreaNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtShippingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtShipper 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipper As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtStockNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStockNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtConsigneeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtConsigneeNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFixDocIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFixDocIndex As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFixArriveDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFixArriveDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtConsigneePerson 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneePerson As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtConsigneeTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneeTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtConsigneeFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneeFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtStockOutDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStockOutDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtDestProvinceNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDestCityNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDestAreaNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmDebitCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDebitCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtConsignee 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsignee As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMBLNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMBLNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmQuantityCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmQuantityCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmWeightCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmVolumnCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmNewWtCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmNewWtCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOrderBillNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSalesNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''如果进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
