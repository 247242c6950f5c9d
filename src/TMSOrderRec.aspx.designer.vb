Option Strict On
Option Explicit On


Partial Public Class TMSOrderRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtOrderBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtSubOderBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubOderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctOrderBillStatusType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderBillStatusType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtClassNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtClassNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSubDepNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSubDepNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSectionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSectionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtQuoteNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtQuoteNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctVANtype 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctVANtype As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtSubCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSubCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctSubPayModeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSubPayModeType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctOperateType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOperateType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtShippingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtOpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctImExType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctImExType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPortOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPortOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''nmDebitCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDebitCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtVessleCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVessleCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtOpWare 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOpWare As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlSingleType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlSingleType As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''clMBLDeliveryType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents clMBLDeliveryType As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''mtFixCarrierNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFixCarrierNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtNotifier2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtNotifier2 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCusAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCusAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtArrivedate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtArrivedate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctLockFeeFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctLockFeeFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtTrcATDDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtTrcATDDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtConsigneePNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtConsigneePNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFixDocType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFixDocType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFixShippingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFixShippingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtShipperPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtActShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtActShipperNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtShipperTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtShipperFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipperFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtStockDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStockDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLoadProvinceNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadCityNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadAreaNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtFinPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFinPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtShipper 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipper As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtStockNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStockNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtConsigneeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtConsigneeNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFixDocIndex 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFixDocIndex As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFixArriveDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFixArriveDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtConsigneePerson 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneePerson As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtActConsigneeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtActConsigneeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtConsigneeTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneeTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtConsigneeFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneeFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtStockOutDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStockOutDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtDestProvinceNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestProvinceNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDestCityNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDestAreaNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestAreaNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCargoSource 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCargoSource As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDestination 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDestination As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtConsignee 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsignee As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMBLNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMBLNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmCargoItemWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCargoItemWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmCargoItemQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCargoItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmVolumnCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmNewWtCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmNewWtCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOrderBillNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSalesNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOrderAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderAgentNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtWebMBLPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtWebMBLPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtWebMBLDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtWebMBLDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtTrcMBadNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTrcMBadNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnCommit 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnCommit As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnOrderPush 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnOrderPush As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''ctOrderNode1Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode1Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode1PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode1PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode1Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode1Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNodeActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNodeActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode2Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode2Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode2PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode2PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode2Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode2Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode2ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode2ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode3Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode3Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode3PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode3PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode3Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode3Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode3ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode3ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode4Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode4Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode4PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode4PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode4Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode4Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode4ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode4ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode5Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode5Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode5PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode5PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode5Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode5Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode5ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode5ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode6Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode6Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode6PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode6PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode6Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode6Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode6ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode6ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode7Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode7Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode7PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode7PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode7Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode7Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode7ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode7ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode8Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode8Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode8PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode8PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode8Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode8Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode8ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode8ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode9Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode9Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode9PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode9PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode9Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode9Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode9ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode9ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode10Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode10Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode10PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode10PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode10Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode10Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode10ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode10ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate
End Class
