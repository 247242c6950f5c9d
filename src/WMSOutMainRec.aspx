<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出库单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>OutMainFlowNo: <cc1:CtlText ID="txtOutMainFlowNo" runat="server" /></div>
        <div>OutMainCode: <cc1:CtlText ID="txtOutMainCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>OutMainOrder: <cc1:CtlText ID="txtOutMainOrder" runat="server" /></div>
        <div>OutPreBarCode: <cc1:CtlText ID="txtOutPreBarCode" runat="server" /></div>
        <div>OutWareHouseNo: <cc1:CtlMT ID="mtOutWareHouseNo" runat="server" MTType="503" /></div>
        <div>PreOutCustomerNo: <cc1:CtlMT ID="mtPreOutCustomerNo" runat="server" MTType="7" /></div>
        <div>DeparmentNo: <cc1:CtlMT ID="mtDeparmentNo" runat="server" MTType="400" /></div>
        <div>OutMainStatus: <cc1:CtlConst ID="ctOutMainStatus" runat="server" ConstType="9002501" /></div>
        <div>OutMainType: <cc1:CtlConst ID="ctOutMainType" runat="server" ConstType="9001401" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="9520" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <div>CustomerFax: <cc1:CtlText ID="txtCustomerFax" runat="server" /></div>
        <div>CustomerEmail: <cc1:CtlText ID="txtCustomerEmail" runat="server" /></div>
        <div>BuyAgentNo: <cc1:CtlMT ID="mtBuyAgentNo" runat="server" MTType="7" /></div>
        <div>OutPreContractCode: <cc1:CtlText ID="txtOutPreContractCode" runat="server" /></div>
        <div>OutPrePersonNo: <cc1:CtlMT ID="mtOutPrePersonNo" runat="server" MTType="1" /></div>
        <div>OutMainTime: <cc1:CtlText ID="txtOutMainTime" runat="server" /></div>
        <div>OrderOutDate: <cc1:CtlDate ID="dtOrderOutDate" runat="server" /></div>
        <div>BuyAgentName: <cc1:CtlText ID="txtBuyAgentName" runat="server" /></div>
        <div>TruckCompanyName: <cc1:CtlText ID="txtTruckCompanyName" runat="server" /></div>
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
        <div>OutMainDate: <cc1:CtlDate ID="dtOutMainDate" runat="server" /></div>
        <div>InvoiceCode: <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>OutMainQuantity: <cc1:CtlNumber ID="nmOutMainQuantity" runat="server" /></div>
        <div>OutMainPkgQty: <cc1:CtlNumber ID="nmOutMainPkgQty" runat="server" /></div>
        <div>OutMainWT: <cc1:CtlNumber ID="nmOutMainWT" runat="server" /></div>
        <div>OutMainVol: <cc1:CtlNumber ID="nmOutMainVol" runat="server" /></div>
        <div>PreCommitFlag: <cc1:CtlConst ID="ctPreCommitFlag" runat="server" ConstType="9002502" /></div>
        <div>PreCommitDate: <cc1:CtlDate ID="dtPreCommitDate" runat="server" /></div>
        <div>PreCommitPersonNo: <cc1:CtlMT ID="mtPreCommitPersonNo" runat="server" MTType="1" /></div>
        <div>PreConfirmFlag: <cc1:CtlConst ID="ctPreConfirmFlag" runat="server" ConstType="9002404" /></div>
        <div>PreConfirmDate: <cc1:CtlDate ID="dtPreConfirmDate" runat="server" /></div>
        <div>PreConfirmPersonNo: <cc1:CtlMT ID="mtPreConfirmPersonNo" runat="server" MTType="1" /></div>
        <div>OutMainFeeWT: <cc1:CtlNumber ID="nmOutMainFeeWT" runat="server" /></div>
        <div>OutMainPalletCount: <cc1:CtlNumber ID="nmOutMainPalletCount" runat="server" /></div>
        <div>OutPreMainCarType: <cc1:CtlConst ID="ctOutPreMainCarType" runat="server" ConstType="9000502" /></div>
        <div>OutMainCarNum: <cc1:CtlText ID="txtOutMainCarNum" runat="server" /></div>
        <div>OutMainDriverName: <cc1:CtlText ID="txtOutMainDriverName" runat="server" /></div>
        <div>OutMainDriverTel: <cc1:CtlText ID="txtOutMainDriverTel" runat="server" /></div>
        <div>PickingFlag: <cc1:CtlConst ID="ctPickingFlag" runat="server" ConstType="9002503" /></div>
        <div>PickingDate: <cc1:CtlDate ID="dtPickingDate" runat="server" /></div>
        <div>PickingPerson: <cc1:CtlMT ID="mtPickingPerson" runat="server" MTType="1" /></div>
        <div>StatusDate: <cc1:CtlDate ID="dtStatusDate" runat="server" /></div>
        <div>StatusPersonNo: <cc1:CtlMT ID="mtStatusPersonNo" runat="server" MTType="1" /></div>
        <div>OutFeePayType: <cc1:CtlConst ID="ctOutFeePayType" runat="server" ConstType="9002405" /></div>
        <div>OutFeeGrpNo: <cc1:CtlMT ID="mtOutFeeGrpNo" runat="server" MTType="700" /></div>
        <div>WMSInnerType: <cc1:CtlConst ID="ctWMSInnerType" runat="server" ConstType="9002504" /></div>
        <div>BillCount: <cc1:CtlNumber ID="nmBillCount" runat="server" /></div>
        <div>MaxBillCount: <cc1:CtlNumber ID="nmMaxBillCount" runat="server" /></div>
        <div>SelectBillStatus: <cc1:CtlConst ID="ctSelectBillStatus" runat="server" ConstType="9002506" /></div>
        <div>PreVenderNo: <cc1:CtlMT ID="mtPreVenderNo" runat="server" MTType="7" /></div>
        <div>OutMainNote: <cc1:CtlText ID="txtOutMainNote" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
