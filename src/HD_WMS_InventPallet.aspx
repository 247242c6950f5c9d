<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_InventPallet" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>盘点托盘</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Label ID="Label1" runat="server" />
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
