<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSTruckBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>派车单</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlText ID="txtTruckBillCode" runat="server" />
            <cc1:CtlText ID="txtBLCode" runat="server" />
            <cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" />
            <cc1:CtlConst ID="ctStatusTruckFlag" runat="server" ConstType="9001702" />
            <cc1:CtlNumber ID="nuBadQtyCount" runat="server" />
            <cc1:CtlConst ID="ctTransportType" runat="server" ConstType="9001705" />
            <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtMakingDate" runat="server" />
            <cc1:CtlMT ID="mtTrkCustomerNo" runat="server" MTType="7" />
            <cc1:CtlText ID="txtCargoAddress" runat="server" />
            <cc1:CtlMT ID="mtCusWearHouseNo" runat="server" MTType="503" />
            <cc1:CtlText ID="txtCusWHAddress" runat="server" />
            <cc1:CtlMT ID="mtArrangePersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtArrangeDate" runat="server" />
            <cc1:CtlDate ID="dtProcessFrmDate" runat="server" />
            <cc1:CtlDate ID="dtProcessToDate" runat="server" />
            <cc1:CtlDate ID="dtOverDate" runat="server" />
            <cc1:CtlNumber ID="nmTrkQtyCount" runat="server" />
            <cc1:CtlNumber ID="nmCarQtyCount" runat="server" />
            <cc1:CtlNumber ID="nmTrkVolumnCount" runat="server" />
            <cc1:CtlNumber ID="nmTrkWeightCount" runat="server" />
            <cc1:CtlText ID="txtLinkManNo1" runat="server" />
            <cc1:CtlText ID="txtLinkTel1" runat="server" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
            <input type="button" id="BtnNew" runat="server" value="新增" />
    </form>
</body>
</html>
