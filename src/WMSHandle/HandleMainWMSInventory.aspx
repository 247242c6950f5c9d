<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainWMSInventory" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>盘点</title>
</head>
<body>
    <form id="form1" runat="server">
        <table>
            <tr><td>盘点条码</td><td><cc1:CtlText ID="txtInventoryBarCode" runat="server" /></td></tr>
            <tr><td>仓库</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="CtlButton1" runat="server" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
