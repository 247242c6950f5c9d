Option Strict On
Option Explicit On


Partial Public Class MTObjectRecWH

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtObjectNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtObjectNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRemberCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRemberCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtSalesNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSalesNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctWHType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctWHType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtObjectNameC 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtObjectNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCheckCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCheckCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''chkObjTypeIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkObjTypeIdx As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''txtObjectNameE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtObjectNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFinCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFinCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtWebSite 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtWebSite As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtStandarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStandarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''chkMTAppType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkMTAppType As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''txtAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCoutryNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCoutryNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCityNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCityNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtObjectNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtObjectNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDefLocationNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDefLocationNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtAffiliatedNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAffiliatedNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDistributeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDistributeNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCompanyNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCompanyNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmInTemperature 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmInTemperature As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutTemperature 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutTemperature As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmInHumidity 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmInHumidity As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutHumidity 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutHumidity As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtCollectionDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCollectionDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtTianQi 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTianQi As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmWenduYJ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmWenduYJ As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmShiduYJ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmShiduYJ As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmQWenduYJ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmQWenduYJ As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmQShiduYJ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmQShiduYJ As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMeanTemperat 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMeanTemperat As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMeanTemperatYJ 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMeanTemperatYJ As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtReservoirArea 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReservoirArea As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLinkMan3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLinkMan3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTel3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFax3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''txtLinkMan1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLinkMan1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTel1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFax1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEMail1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEMail1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLinkMan2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLinkMan2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTel2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTel2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFax2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFax2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEMail2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEMail2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctBLIssueType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctBLIssueType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmBLOriCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmBLOriCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmBLCopyCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmBLCopyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmFreeStockDays 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmFreeStockDays As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtContractCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtContractCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtContractBeginDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtContractBeginDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtContractDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtContractDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctGiftType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctGiftType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtSubtractName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubtractName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtZipCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtZipCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmSalesRate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmSalesRate As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''chkVatNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkVatNote As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''txtOrgCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrgCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMTMKPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMTMKPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMTMKDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMTMKDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMTLastPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMTLastPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMTLastDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMTLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtLicenseCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLicenseCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFeeSeperate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFeeSeperate As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctClassType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctClassType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmDebitCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmDebitCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctAccPayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAccPayType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctAccPayMonType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAccPayMonType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmAccCutDay 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAccCutDay As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmAccPayDay 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmAccPayDay As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctPayObjType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPayObjType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctOutPutType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutPutType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtTaxCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTaxCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtEMail3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtEMail3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtUSDBankCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtUSDBankCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtUSDBankName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtUSDBankName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRMBBankCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRMBBankCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtRMBBankName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtRMBBankName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''nmFatherNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmFatherNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtClassNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtClassNo As Global.AWWebSvrCtl.CustomControls.CtlConst
End Class
