<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOrderSubFee" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>费用</title>
    <script type="text/javascript">
        function WMSNum(s) { var o = document.getElementById(s); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        function OnCheckAmmount() { document.getElementById('nmFeeAmount').value = Math.round(WMSNum('nmUnit') * WMSNum('nmUnitPrice') * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div>FeeObjectNo: <cc1:CtlMT ID="mtFeeObjectNo" runat="server" MTType="7" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>FeeTypeNo: <cc1:CtlMT ID="mtFeeTypeNo" runat="server" MTType="8600" /></div>
        <div>CreditDebitType: <cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></div>
        <div>CurrencyType: <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>FeePayType: <cc1:CtlConst ID="ctFeePayType" runat="server" ConstType="9002405" /></div>
        <div>UnitPrice: <cc1:CtlNumber ID="nmUnitPrice" runat="server" /></div>
        <div>InitCurrType: <cc1:CtlConst ID="ctInitCurrType" runat="server" ConstType="61" /></div>
        <div>Unit: <cc1:CtlNumber ID="nmUnit" runat="server" /></div>
        <div>InitAmount: <cc1:CtlNumber ID="nmInitAmount" runat="server" /></div>
        <div>FeeAmount: <cc1:CtlNumber ID="nmFeeAmount" runat="server" /></div>
        <div>ExchangeRate: <cc1:CtlNumber ID="nmExchangeRate" runat="server" /></div>
        <div>AccountType: <cc1:CtlConst ID="ctAccountType" runat="server" ConstType="9002512" /></div>
        <div>TaxAmount: <cc1:CtlConst ID="ctTaxAmount" runat="server" ConstType="9096002" /></div>
        <div>CtUnitType: <cc1:CtlConst ID="CtUnitType" runat="server" ConstType="9000702" /></div>
        <div>FeeNote: <cc1:CtlText ID="txtFeeNote" runat="server" /></div>
        <div>PrintFeeName: <cc1:CtlText ID="txtPrintFeeName" runat="server" /></div>
        <div>PrintAmount: <cc1:CtlNumber ID="nmPrintAmount" runat="server" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
