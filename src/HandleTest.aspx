<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleTest" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>入库单测试</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>InMainFlowNo: <cc1:CtlText ID="txtInMainFlowNo" runat="server" /></div>
        <div>InMainCode: <cc1:CtlText ID="txtInMainCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>InMainOrder: <cc1:CtlText ID="txtInMainOrder" runat="server" /></div>
        <div>InPersonNo: <cc1:CtlMT ID="mtInPersonNo" runat="server" MTType="1" /></div>
        <div>InMainDate: <cc1:CtlDate ID="dtInMainDate" runat="server" /></div>
        <div>InBarCode: <cc1:CtlText ID="txtInBarCode" runat="server" /></div>
        <div>InCustomerNo: <cc1:CtlMT ID="mtInCustomerNo" runat="server" MTType="7" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="1" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <asp:HyperLink ID="HyperLink2" runat="server" />
        <asp:HyperLink ID="HyperLink1" runat="server" />
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <cc1:CtlListHTML ID="Ctllistview1" runat="server" FormIndex="16005" />
    </form>
</body>
</html>
