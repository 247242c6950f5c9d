<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSPoPartAdd" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>配货</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>PCS: <cc1:CtlNumber ID="nmPCS" runat="server" /></div>
        <div>InStockPkgQty: <cc1:CtlNumber ID="nmInStockPkgQty" runat="server" /></div>
        <div>InStockItemQty: <cc1:CtlNumber ID="nmInStockItemQty" runat="server" /></div>
        <div>InventoryPkg: <cc1:CtlNumber ID="nmInventoryPkg" runat="server" /></div>
        <div>InventoryQty: <cc1:CtlNumber ID="nmInventoryQty" runat="server" /></div>
        <div>OutPreQtyPerPackage: <cc1:CtlNumber ID="nmOutPreQtyPerPackage" runat="server" /></div>
        <asp:TextBox ID="texP" runat="server" />
        <asp:TextBox ID="texPCS" runat="server" />
        <asp:TextBox ID="texPx" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="bResutlBoolen" value="<%= bResutlBoolen ? "1" : "0" %>" />
    <script type="text/javascript">if (document.getElementById('bResutlBoolen').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
