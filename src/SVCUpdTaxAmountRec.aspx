<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SVCUpdTaxAmountRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改税额</title>
    <script type="text/javascript">
        function TaxNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function TaxSet(s, v) { document.getElementById(s).value = Math.round(v * 100) / 100; }
        function calculate() { var o = document.getElementById('ctTaxRateType'), r = parseFloat(o.options[o.selectedIndex].text) / 100 || 0; TaxSet('nmTotalTaxAmount', TaxNum('nmTotalFeeAmount') / (1 + r)); Updtax(); }
        function calculatel() { calculate(); }
        function Updtax() { TaxSet('nmTaxAmount', TaxNum('nmTotalFeeAmount') - TaxNum('nmTotalTaxAmount')); }
        function UpTotalTax() { TaxSet('nmTotalTaxAmount', TaxNum('nmTotalFeeAmount') - TaxNum('nmTaxAmount')); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>税率</label> <cc1:CtlConst ID="ctTaxRateType" runat="server" ConstType="9096002" /></div>
        <div><label>费用金额</label> <cc1:CtlNumber ID="nmTotalFeeAmount" runat="server" /></div>
        <div><label>税额</label> <cc1:CtlNumber ID="nmTaxAmount" runat="server" /></div>
        <div><label>税后金额</label> <cc1:CtlNumber ID="nmTotalTaxAmount" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
