<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutPreMainConRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出库预约确认</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>OutPreMainFlowNo: <cc1:CtlText ID="txtOutPreMainFlowNo" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>OutPreMainCode: <cc1:CtlText ID="txtOutPreMainCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>OutPreMainOrder: <cc1:CtlText ID="txtOutPreMainOrder" runat="server" /></div>
        <div>OutPreBarCode: <cc1:CtlText ID="txtOutPreBarCode" runat="server" /></div>
        <div>OutWareHouseNo: <cc1:CtlMT ID="mtOutWareHouseNo" runat="server" MTType="503" /></div>
        <div>PreOutCustomerNo: <cc1:CtlMT ID="mtPreOutCustomerNo" runat="server" MTType="7" /></div>
        <div>DeparmentNo: <cc1:CtlMT ID="mtDeparmentNo" runat="server" MTType="400" /></div>
        <div>OutPreMainStatus: <cc1:CtlConst ID="ctOutPreMainStatus" runat="server" ConstType="9002501" /></div>
        <div>OutPreMainType: <cc1:CtlConst ID="ctOutPreMainType" runat="server" ConstType="9001401" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="9520" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <div>CustomerFax: <cc1:CtlText ID="txtCustomerFax" runat="server" /></div>
        <div>CustomerEmail: <cc1:CtlText ID="txtCustomerEmail" runat="server" /></div>
        <div>BuyAgentNo: <cc1:CtlMT ID="mtBuyAgentNo" runat="server" MTType="7" /></div>
        <div>OutPreContractCode: <cc1:CtlText ID="txtOutPreContractCode" runat="server" /></div>
        <div>OutPrePersonNo: <cc1:CtlMT ID="mtOutPrePersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainTime: <cc1:CtlText ID="txtOutPreMainTime" runat="server" /></div>
        <div>OrderOutDate: <cc1:CtlDate ID="dtOrderOutDate" runat="server" /></div>
        <div>TruckCompanyName: <cc1:CtlText ID="txtTruckCompanyName" runat="server" /></div>
        <div>OutFeeGrpNo: <cc1:CtlMT ID="mtOutFeeGrpNo" runat="server" MTType="700" /></div>
        <div>BuyAgentContactor: <cc1:CtlMT ID="mtBuyAgentContactor" runat="server" MTType="9520" /></div>
        <div>BuyAgentContactorName: <cc1:CtlText ID="txtBuyAgentContactorName" runat="server" /></div>
        <div>BuyAgentTel: <cc1:CtlText ID="txtBuyAgentTel" runat="server" /></div>
        <div>BuyAgentFax: <cc1:CtlText ID="txtBuyAgentFax" runat="server" /></div>
        <div>BuyAgentEmail: <cc1:CtlText ID="txtBuyAgentEmail" runat="server" /></div>
        <div>PreBuyerNo: <cc1:CtlMT ID="mtPreBuyerNo" runat="server" MTType="7" /></div>
        <div>PreSendAddr: <cc1:CtlText ID="txtPreSendAddr" runat="server" /></div>
        <div>PreBuyerName: <cc1:CtlText ID="txtPreBuyerName" runat="server" /></div>
        <div>VenderContactor: <cc1:CtlMT ID="mtVenderContactor" runat="server" MTType="9520" /></div>
        <div>VenderContactorName: <cc1:CtlText ID="txtVenderContactorName" runat="server" /></div>
        <div>VenderTel: <cc1:CtlText ID="txtVenderTel" runat="server" /></div>
        <div>VenderFax: <cc1:CtlText ID="txtVenderFax" runat="server" /></div>
        <div>VenderEmail: <cc1:CtlText ID="txtVenderEmail" runat="server" /></div>
        <div>OutPreMainDate: <cc1:CtlDate ID="dtOutPreMainDate" runat="server" /></div>
        <div>InvoiceCode: <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainQuantity: <cc1:CtlNumber ID="nmOutPreMainQuantity" runat="server" /></div>
        <div>OutPreMainPkgQty: <cc1:CtlNumber ID="nmOutPreMainPkgQty" runat="server" /></div>
        <div>OutPreMainWT: <cc1:CtlNumber ID="nmOutPreMainWT" runat="server" /></div>
        <div>OutPreMainVol: <cc1:CtlNumber ID="nmOutPreMainVol" runat="server" /></div>
        <div>OutPreMainCarType: <cc1:CtlConst ID="ctOutPreMainCarType" runat="server" ConstType="9000502" /></div>
        <div>OutPreMainCarNum: <cc1:CtlText ID="txtOutPreMainCarNum" runat="server" /></div>
        <div>OutPreMainDriverName: <cc1:CtlText ID="txtOutPreMainDriverName" runat="server" /></div>
        <div>OutPreMainDriverTel: <cc1:CtlText ID="txtOutPreMainDriverTel" runat="server" /></div>
        <div>PreCommitFlag: <cc1:CtlConst ID="ctPreCommitFlag" runat="server" ConstType="9002502" /></div>
        <div>PreCommitDate: <cc1:CtlDate ID="dtPreCommitDate" runat="server" /></div>
        <div>PreCommitPersonNo: <cc1:CtlMT ID="mtPreCommitPersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainPalletCount: <cc1:CtlNumber ID="nmOutPreMainPalletCount" runat="server" /></div>
        <div>PreConfirmFlag: <cc1:CtlConst ID="ctPreConfirmFlag" runat="server" ConstType="9002404" /></div>
        <div>PreConfirmDate: <cc1:CtlDate ID="dtPreConfirmDate" runat="server" /></div>
        <div>PreConfirmPersonNo: <cc1:CtlMT ID="mtPreConfirmPersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainFeeWT: <cc1:CtlNumber ID="nmOutPreMainFeeWT" runat="server" /></div>
        <div>PickingFlag: <cc1:CtlConst ID="ctPickingFlag" runat="server" ConstType="9002503" /></div>
        <div>PickingDate: <cc1:CtlDate ID="dtPickingDate" runat="server" /></div>
        <div>PickingPerson: <cc1:CtlMT ID="mtPickingPerson" runat="server" MTType="1" /></div>
        <div>PreVenderNo: <cc1:CtlMT ID="mtPreVenderNo" runat="server" MTType="7" /></div>
        <div>SelectBillStatus: <cc1:CtlConst ID="ctSelectBillStatus" runat="server" ConstType="9002506" /></div>
        <div>StatusDate: <cc1:CtlDate ID="dtStatusDate" runat="server" /></div>
        <div>StatusPersonNo: <cc1:CtlMT ID="mtStatusPersonNo" runat="server" MTType="1" /></div>
        <div>OutFeePayType: <cc1:CtlConst ID="ctOutFeePayType" runat="server" ConstType="9002405" /></div>
        <div>BuyAgentName: <cc1:CtlText ID="txtBuyAgentName" runat="server" /></div>
        <div>OutPreMainNote: <cc1:CtlText ID="txtOutPreMainNote" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
