<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsShipper" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>收发货人</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>类型</td><td><cc1:CtlConst ID="ctShipperType" runat="server" ConstType="9000608" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>发货人</td><td><cc1:CtlText ID="txtShipper" runat="server" Rows="3" /></td></tr>
            <tr><td>收货人</td><td><cc1:CtlText ID="txtConsignee" runat="server" Rows="3" /></td></tr>
            <tr><td>通知人</td><td><cc1:CtlText ID="txtNotifier" runat="server" Rows="3" /></td></tr>
            <tr><td>提单代理</td><td><cc1:CtlText ID="txtBLAgent" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
