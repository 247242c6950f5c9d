Partial Public Class WMSOutMainRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtOutMainFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutMainCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTransportCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTransportCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutMainOrder 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainOrder As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtOutWareHouseNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutWareHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtPreOutCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreOutCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDeparmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeparmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOutMainStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutMainStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctOutMainType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutMainType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCustomerContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCustomerTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomerEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomerEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtBuyAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBuyAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutPreContractCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutPreContractCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtOutPrePersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutPrePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutMainTime 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainTime As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtOrderOutDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrderOutDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtBuyAgentName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtTruckCompanyName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTruckCompanyName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtBuyAgentContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtBuyAgentContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtBuyAgentContactorName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentContactorName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBuyAgentEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtBuyAgentEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtPreBuyerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreBuyerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtPreSendAddr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPreSendAddr As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtPreBuyerName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtPreBuyerName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtVenderContactor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtVenderContactor As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtVenderContactorName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderContactorName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderFax 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderFax As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtVenderEmail 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtVenderEmail As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtOutMainDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOutMainDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtInvoiceCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtInvoiceCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmOutMainQuantity 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainQuantity As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutMainPkgQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutMainWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutMainVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctPreCommitFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPreCommitFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPreCommitDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPreCommitDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPreCommitPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreCommitPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctPreConfirmFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPreConfirmFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPreConfirmDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPreConfirmDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPreConfirmPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreConfirmPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmOutMainFeeWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainFeeWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutMainPalletCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmOutMainPalletCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctOutPreMainCarType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutPreMainCarType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtOutMainCarNum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainCarNum As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutMainDriverName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainDriverName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutMainDriverTel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainDriverTel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctPickingFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctPickingFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtPickingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtPickingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtPickingPerson 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPickingPerson As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtStatusDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtStatusDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtStatusPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtStatusPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOutFeePayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctOutFeePayType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtOutFeeGrpNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOutFeeGrpNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctWMSInnerType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctWMSInnerType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmBillCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmBillCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmMaxBillCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmMaxBillCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctSelectBillStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSelectBillStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtPreVenderNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtPreVenderNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutMainNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutMainNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''要进行修改，请将控件声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
