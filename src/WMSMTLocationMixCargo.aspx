<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSMTLocationMixCargo" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>库位混货</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>MixCargoFlag: <cc1:CtlConst ID="ctMixCargoFlag" runat="server" ConstType="9000105" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <div>PalletInCount: <cc1:CtlNumber ID="nmPalletInCount" runat="server" /></div>
        <input type="button" id="BtnOK" runat="server" value="确定" />
    </form>
    <input type="hidden" id="bOK" value="<%= bOK ? 1 : 0 %>" />
    <script type="text/javascript">if (document.getElementById('bOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
