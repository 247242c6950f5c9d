Partial Public Class FMSHBLChangeRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtMasterCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMasterCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMBLCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMBLCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBLCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBLCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCusBLCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCusBLCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCusNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCusNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFCLFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFCLFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctMode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMode As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''BtnOperate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnOperate As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''dtETDDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtETDDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtETADate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtETADate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtFullNameShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFullNameShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtShipper 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShipper As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtJobOperator 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtJobOperator As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtJobOperator 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtJobOperator As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctChannel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctChannel As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtFullNameShipperName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFullNameShipperName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarrierName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarrierName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtATADate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtATADate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''nmWMCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWMCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtCustomerName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVessleName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVessleName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVoyage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVoyage As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCarrierNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCarrierNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtAgentName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAgentName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtChangeDocDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtChangeDocDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtReservationDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtReservationDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtArrivalNoticeDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtArrivalNoticeDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtBookingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtBookingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtHBLOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtHBLOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtHOPNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtHOPNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtHBillNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtHBillNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctAirSeaType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAirSeaType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctImExType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctImExType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOPSessionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOPFeeFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOPFeeFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtJOBOperDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtJOBOperDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtEMail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEMail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCargoType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCargoType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctTradeModeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTradeModeType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPackageNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPackageNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmPreQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPreQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmPreWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPreWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmPreVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmPreVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtPackage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPackage As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDSVPIC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDSVPIC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtReservationPersonName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReservationPersonName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtPromiseDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPromiseDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtSectionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSectionNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtVessleNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVessleNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCusPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCusPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtMiddlePortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMiddlePortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtHBLSalesNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtHBLSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtOPDepNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPDepNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLoadingPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadingPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtLoadingPortName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLoadingPortName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtDeliveryPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeliveryPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtDeliveryPortName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDeliveryPortName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''ctMatchFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctMatchFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtMatchDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMatchDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMatchPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMatchPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctReservationFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctReservationFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtcusReservationDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtcusReservationDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtReservationPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtReservationPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctChangeDocFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctChangeDocFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtChangeDocDate_1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtChangeDocDate_1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtChangeDocPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtChangeDocPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctAppKPFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAppKPFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtAppKPDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtAppKPDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtAppKPName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAppKPName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctKPFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctKPFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtKPDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtKPDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtKPPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtKPPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctChkAccFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctChkAccFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtChkAccDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtChkAccDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtChkAccPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtChkAccPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctReturnFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctReturnFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtReturnDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtReturnDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtReturnPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtReturnPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFinFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFinFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFinDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtFinDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtFinPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtFinPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnAllowOrder 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnAllowOrder As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnHD 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnHD As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnLiveOrder 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnLiveOrder As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
