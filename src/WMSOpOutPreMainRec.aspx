<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOpOutPreMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出库预约单扫描</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>BarCode: <cc1:CtlText ID="txtBarCode" runat="server" /></div>
        <asp:ImageButton ID="ImgBtnSearch" runat="server" />
        <div>OutPreMainFlowNo: <cc1:CtlText ID="txtOutPreMainFlowNo" runat="server" /></div>
        <div>OutPreMainCode: <cc1:CtlText ID="txtOutPreMainCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>OutPreMainOrder: <cc1:CtlText ID="txtOutPreMainOrder" runat="server" /></div>
        <div>OutPreBarCode: <cc1:CtlText ID="txtOutPreBarCode" runat="server" /></div>
        <div>OutPrePersonNo: <cc1:CtlMT ID="mtOutPrePersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainTime: <cc1:CtlText ID="txtOutPreMainTime" runat="server" /></div>
        <div>OrderOutDate: <cc1:CtlDate ID="dtOrderOutDate" runat="server" /></div>
        <div>PreOutCustomerNo: <cc1:CtlMT ID="mtPreOutCustomerNo" runat="server" MTType="7" /></div>
        <div>DeparmentNo: <cc1:CtlMT ID="mtDeparmentNo" runat="server" MTType="400" /></div>
        <div>OutPreMainStatus: <cc1:CtlConst ID="ctOutPreMainStatus" runat="server" ConstType="9002501" /></div>
        <div>OutPreMainType: <cc1:CtlConst ID="ctOutPreMainType" runat="server" ConstType="9001401" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="9520" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <div>CustomerFax: <cc1:CtlText ID="txtCustomerFax" runat="server" /></div>
        <div>CustomerEmail: <cc1:CtlText ID="txtCustomerEmail" runat="server" /></div>
        <div>PreBuyerNo: <cc1:CtlMT ID="mtPreBuyerNo" runat="server" MTType="7" /></div>
        <div>OutWareHouseNo: <cc1:CtlMT ID="mtOutWareHouseNo" runat="server" MTType="503" /></div>
        <div>PreBuyerName: <cc1:CtlText ID="txtPreBuyerName" runat="server" /></div>
        <div>VenderContactor: <cc1:CtlMT ID="mtVenderContactor" runat="server" MTType="9520" /></div>
        <div>VenderContactorName: <cc1:CtlText ID="txtVenderContactorName" runat="server" /></div>
        <div>VenderTel: <cc1:CtlText ID="txtVenderTel" runat="server" /></div>
        <div>VenderFax: <cc1:CtlText ID="txtVenderFax" runat="server" /></div>
        <div>VenderEmail: <cc1:CtlText ID="txtVenderEmail" runat="server" /></div>
        <div>BuyAgentNo: <cc1:CtlMT ID="mtBuyAgentNo" runat="server" MTType="7" /></div>
        <div>OutPreContractCode: <cc1:CtlText ID="txtOutPreContractCode" runat="server" /></div>
        <div>BuyAgentContactorName: <cc1:CtlText ID="txtBuyAgentContactorName" runat="server" /></div>
        <div>BuyAgentTel: <cc1:CtlText ID="txtBuyAgentTel" runat="server" /></div>
        <div>BuyAgentName: <cc1:CtlText ID="txtBuyAgentName" runat="server" /></div>
        <div>TruckCompanyName: <cc1:CtlText ID="txtTruckCompanyName" runat="server" /></div>
        <div>BuyAgentContactor: <cc1:CtlMT ID="mtBuyAgentContactor" runat="server" MTType="9520" /></div>
        <div>BuyAgentFax: <cc1:CtlText ID="txtBuyAgentFax" runat="server" /></div>
        <div>BuyAgentEmail: <cc1:CtlText ID="txtBuyAgentEmail" runat="server" /></div>
        <div>PreSendAddr: <cc1:CtlText ID="txtPreSendAddr" runat="server" /></div>
        <div>OutPreMainPkgQty: <cc1:CtlNumber ID="nmOutPreMainPkgQty" runat="server" /></div>
        <div>OutPreMainQuantity: <cc1:CtlNumber ID="nmOutPreMainQuantity" runat="server" /></div>
        <div>OutPreMainDate: <cc1:CtlDate ID="dtOutPreMainDate" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>OutPreMainNote: <cc1:CtlText ID="txtOutPreMainNote" runat="server" /></div>
        <asp:GridView ID="grdMessage" runat="server" />
    </form>
</body>
</html>
