<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSFeeInputGrp" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>费用录入</title>
    <script type="text/javascript">
        function WMSCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function WMSCellNum(r, c) { var o = WMSCell(r, c); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        // a row's amount is its unit price times its quantity
        function OnGridTotalFee(r, lPrice, lUnit, lAmount) { var o = WMSCell(r, lAmount); if (o) o.value = Math.round(WMSCellNum(r, lPrice) * WMSCellNum(r, lUnit) * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div>FeeGroupNo: <cc1:CtlMT ID="mtFeeGroupNo" runat="server" MTType="700" AttEvents="onchange|document.forms[0].submit()" /></div>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="16104" NewRowCount="5" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <input type="hidden" id="lOrderBillID" value="<%= lOrderBillID %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
