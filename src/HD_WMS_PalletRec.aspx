<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_PalletRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>托盘</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>PalletFlowCode: <cc1:CtlText ID="txtPalletFlowCode" runat="server" /></div>
        <cc1:CtlButton ID="btnPhoto" runat="server" Text="Photo" />
        <div>LocationNo: <cc1:CtlText ID="txtLocationNo" runat="server" /></div>
        <div>PalletBarCode: <cc1:CtlText ID="txtPalletBarCode" runat="server" /></div>
        <div>PalletPcsQty: <cc1:CtlNumber ID="nmPalletPcsQty" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
