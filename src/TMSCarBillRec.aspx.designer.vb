Option Strict On
Option Explicit On


Partial Public Class TMSCarBillRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCarBillFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarBillBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCarBillStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtTruckCarrierNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtTruckCarrierNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCostFeeGrpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCostFeeGrpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCarBillLinerType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillLinerType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtLocLoadNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLocLoadNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtLocDestNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLocDestNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCarBillLinerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCarBillLinerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctReceiptType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctReceiptType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtTruckContact 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTruckContact As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTruckTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTruckTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTruckEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTruckEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarSealCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarSealCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarCode As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCarBodyCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBodyCode As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCarTypeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarTypeNo As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtEscortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEscortNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtDriverNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDriverNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtDriverMobile 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDriverMobile As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtReceiptCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReceiptCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtSubDriverNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubDriverNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmCarTotalQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCarTotalQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmCarTotalWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCarTotalWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmCarTotalVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCarTotalVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmCarTotalPkg 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCarTotalPkg As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtCarPreDepartDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarPreDepartDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtCarActDepartDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarActDepartDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtCarPreArrDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarPreArrDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtCarActArrDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarActArrDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''nmDistanceStd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDistanceStd As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmDistanceReal 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDistanceReal As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMeterStart 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMeterStart As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMeterEnd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMeterEnd As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOilStd 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOilStd As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOilReal 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOilReal As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtCarPreOutStkDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarPreOutStkDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctCarBillType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctStowageFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctStowageFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtStowagePersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtStowagePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtStowageDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStowageDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''clCarRoadType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents clCarRoadType As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''ctCarBillOpType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillOpType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOPNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOPNote As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmTimeLimitCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTimeLimitCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtOpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCarAirSeaType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarAirSeaType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctReserveFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctReserveFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtReserveDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtReserveDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtReservePersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtReservePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtReserveCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReserveCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmReserveNum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmReserveNum As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtReserveNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReserveNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCarOverFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCarOverPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCarOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCarOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCarOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctCarBillInnerType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCarBillInnerType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCarBillSiteNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCarBillSiteNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmUseHourCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmUseHourCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtCarBillNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtGPSLocation 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtGPSLocation As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''ButArrival 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ButArrival As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''ButSigning 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ButSigning As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''ButComplete 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ButComplete As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnPushWMSCrCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnPushWMSCrCode As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnGetCBL 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnGetCBL As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnDtlCBL 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnDtlCBL As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnCanReserve 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnCanReserve As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''ctOrderNode1Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode1Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode1PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode1PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode1Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode1Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNodeActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNodeActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode2Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode2Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode2PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode2PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode2Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode2Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode2ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode2ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode3Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode3Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode3PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode3PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode3Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode3Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode3ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode3ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode4Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode4Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode4PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode4PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode4Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode4Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode4ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode4ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode5Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode5Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode5PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode5PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode5Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode5Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode5ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode5ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode6Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode6Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode6PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode6PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode6Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode6Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode6ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode6ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode7Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode7Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode7PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode7PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode7Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode7Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode7ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode7ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode8Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode8Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode8PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode8PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode8Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode8Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode8ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode8ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode9Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode9Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode9PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode9PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode9Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode9Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode9ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode9ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOrderNode10Flag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOrderNode10Flag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOrderNode10PersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrderNode10PersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrderNode10Date 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode10Date As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOrderNode10ActualDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将字段声明从设计器文件 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderNode10ActualDate As Global.AWWebSvrCtl.CustomControls.CtlDate
End Class
