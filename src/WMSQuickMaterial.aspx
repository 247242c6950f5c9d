<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSQuickMaterial" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>耗材</title>
    <script type="text/javascript">
        function WMSCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function WMSCellNum(r, c) { var o = WMSCell(r, c); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        // the row's fee is its count times the unit price
        function OnGridTotalQty(r, lCount, lPrice, lFee) { var o = WMSCell(r, lFee); if (o) o.value = Math.round(WMSCellNum(r, lCount) * WMSCellNum(r, lPrice) * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="16100" NewRowCount="5" IsRunning="true" />
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
