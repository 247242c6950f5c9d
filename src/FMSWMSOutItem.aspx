<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSWMSOutItem" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出库</title>
</head>
<body>
    <form id="Form1" runat="server">
        出库日期<cc1:CtlDate ID="dtStockOutDate" runat="server" ShowTime="true" />
        出库人<cc1:CtlMT ID="mtStockOutPerNo" runat="server" MTType="1" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" style="display:none" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
