Option Strict On
Option Explicit On


Partial Public Class LogisticsBookingRec
    
    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''isCon 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents isCon As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''isTruck 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents isTruck As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''isDanger 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents isDanger As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''isAbroadTruck 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents isAbroadTruck As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''isStock 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents isStock As Global.System.Web.UI.WebControls.CheckBox
    
    '''<summary>
    '''txtLSOrderCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLSOrderCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtPOSONo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPOSONo As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''chkObjTypeIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkObjTypeIdx As Global.AWWebSvrCtl.CustomControls.CtlCheckList
    
    '''<summary>
    '''txtShiprevotionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShiprevotionNo As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtCustomerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctAirSeaType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAirSeaType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctImExType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctImExType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctSupplyType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSupplyType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtSalesNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtContactor As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtLSOPNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLSOPNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtOPSessionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtMail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMail As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtHOPNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtHOPNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtOPDepNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPDepNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ActShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ActShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtActShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtActShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtContactor2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtContactor2 As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtTel2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel2 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtContactor1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtContactor1 As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtTel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel1 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtFax2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax2 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtMail2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMail2 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtFax1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax1 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtMail1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMail1 As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtdepportno 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtdepportno As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtLodportNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLodportNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtMiddlePortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMiddlePortNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtDevportNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDevportNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtFinPortName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFinPortName As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''dtETDDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtETDDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''dtETADate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtETADate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''ctTradeModeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTradeModeType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctOMSTransModeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOMSTransModeType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctFCLFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFCLFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctSuperFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSuperFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctCustomType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''CtTransType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtTransType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctOverType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOverType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctLineFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctLineFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctHMstPayModeType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctHMstPayModeType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctHBLPayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctHBLPayType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctInsurance 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctInsurance As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctCargoType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCargoType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctAsignType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAsignType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctArrCargoType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctArrCargoType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtDeliveryDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtDeliveryDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''nmQtyCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''mtPackageNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPackageNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''nmWeightCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVolCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmVolCount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmSmallNum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmSmallNum As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''mtSmallPackageNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSmallPackageNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtTepNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTepNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''chkRadomFile 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkRadomFile As Global.AWWebSvrCtl.CustomControls.CtlCheckList
    
    '''<summary>
    '''ctRadomFileFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctRadomFileFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtOPDep1No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPDep1No As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtShpAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtShpAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtAllContainerChar 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAllContainerChar As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtOPNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOPNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtBookingNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBookingNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtCustomsNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomsNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtWMSNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtWMSNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtTrkNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTrkNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtPerSize 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPerSize As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtShipperNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtShipperNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtConsigneeAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsigneeAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtActConsigneeAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtActConsigneeAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtConsigneeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtConsigneeNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtShipperAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtShipperAddress As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtConsignee 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConsignee As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtActShipperAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtActShipperAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtNotifier 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtNotifier As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtActNotifierNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtActNotifierNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtNotifierAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtNotifierAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtActNotifierAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtActNotifierAddress As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    
    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''BtnCopy 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从 Designer 文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnCopy As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
