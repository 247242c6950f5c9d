<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.DeclarePreCustomRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>预报关单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>预报关单号</label> <cc1:CtlText ID="txtPreCustomsCode" runat="server" /></div>
        <div><label>下单日期</label> <cc1:CtlDate ID="dtOrderIssueDate" runat="server" /></div>
        <div><label>贸易条款</label> <cc1:CtlText ID="txtTermsOfTrade" runat="server" /></div>
        <div><label>付款条款</label> <cc1:CtlText ID="txtPaymentTerms" runat="server" /></div>
        <div><label>供应商</label> <cc1:CtlMT ID="mtSupplierNo" runat="server" MTType="7" /></div>
        <div><label>原产国</label> <cc1:CtlMT ID="mtCountryOfOrigin" runat="server" MTType="1301" /></div>
        <div><label>预计发货日期</label> <cc1:CtlDate ID="dtPreShippingDate" runat="server" /></div>
        <div><label>发票号</label> <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div><label>发票日期</label> <cc1:CtlDate ID="dtInvoiceDate" runat="server" /></div>
        <div><label>托盘数</label> <cc1:CtlNumber ID="nmPalletQty" runat="server" /></div>
        <div><label>毛重</label> <cc1:CtlNumber ID="nmGrossWT" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
