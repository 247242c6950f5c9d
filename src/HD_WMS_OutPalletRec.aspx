<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_OutPalletRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>出库托盘</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>OutPalletFlowCode: <cc1:CtlText ID="txtOutPalletFlowCode" runat="server" /></div>
        <cc1:CtlButton ID="btnPhoto" runat="server" Text="Photo" />
        <div>LocationNo: <cc1:CtlText ID="txtLocationNo" runat="server" /></div>
        <div>OutPalletBoxBarCode: <cc1:CtlText ID="txtOutPalletBoxBarCode" runat="server" /></div>
        <div>OutPalletPcsQty: <cc1:CtlNumber ID="nmOutPalletPcsQty" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
