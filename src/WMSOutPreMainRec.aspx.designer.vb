Partial Public Class WMSOutPreMainRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtOutPreMainFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTransportCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTransportCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreMainCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreMainOrder 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainOrder As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtInvoiceCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtInvoiceCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctOutPreMainType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutPreMainType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPreOutCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreOutCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtOutWareHouseNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutWareHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCustomerContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCustomerTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTruckCompanyName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTruckCompanyName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtOrderOutDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderOutDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOutPreMainDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOutPreMainDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctOutPreMainCarType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutPreMainCarType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtOutPreMainCarNum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainCarNum As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreMainDriverName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainDriverName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreMainDriverTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainDriverTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtOutPrePersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutPrePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtBuyAgentContactorName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentContactorName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtPreSendAddr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPreSendAddr As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtOutFeeGrpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutFeeGrpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDeparmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeparmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmOutPreMainQuantity 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainQuantity As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreMainPkgQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreMainWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreMainVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctPreConfirmFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPreConfirmFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPreConfirmDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPreConfirmDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPreConfirmPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreConfirmPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutPreMainTime 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainTime As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctPickingFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPickingFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPickingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPickingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPickingPerson 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPickingPerson As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutPreMainNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreMainNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtVenderContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVenderContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtVenderContactorName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderContactorName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreContractCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreContractCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtBuyAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBuyAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctPreCommitFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPreCommitFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPreCommitDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPreCommitDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPreCommitPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreCommitPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmOutPreMainPalletCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainPalletCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctSelectBillStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSelectBillStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtStatusDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStatusDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtStatusPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtStatusPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmOutPreMainFeeWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutPreMainFeeWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtPreBuyerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreBuyerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOutFeePayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutFeePayType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtPreBuyerName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPreBuyerName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctOutPreMainStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutPreMainStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPreVenderNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreVenderNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtBuyAgentContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBuyAgentContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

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
End Class
