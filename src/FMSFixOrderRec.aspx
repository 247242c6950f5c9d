<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSFixOrderRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订单</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlText ID="txtBLCode" runat="server" />
            <cc1:CtlText ID="txtPOSONO" runat="server" />
            <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtMakingDate" runat="server" />
            <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" />
            <cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtLatestDate" runat="server" />
            <cc1:CtlText ID="txtContactor" runat="server" />
            <cc1:CtlText ID="txtTel" runat="server" />
            <cc1:CtlText ID="txtFax" runat="server" />
            <cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9000105" />
            <cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000105" />
            <cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9000105" />
            <cc1:CtlConst ID="ctAsignType" runat="server" ConstType="9000105" />
            <cc1:CtlMT ID="mtLoadingPortNo" runat="server" MTType="1702" />
            <cc1:CtlMT ID="mtDeliveryPortNo" runat="server" MTType="1702" />
            <cc1:CtlDate ID="dtETDDate" runat="server" ShowTime="true" />
            <cc1:CtlDate ID="dtETADate" runat="server" ShowTime="true" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
