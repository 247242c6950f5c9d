<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcInvoChooice" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>开票方式</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>开票方式</label> <cc1:CtlConst ID="ctChoiceType" runat="server" ConstType="9001300" /></div>
        <div><label>币种</label> <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></div>
        <div><label>美元汇率</label> <cc1:CtlNumber ID="nmUSDExchangeRate" runat="server" /></div>
        <div><label>开票规则</label> <cc1:CtlMT ID="mtInvoRullNo" runat="server" MTType="1300" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="确定" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">
        // The choice goes back to the page that opened this one: lOK (1 one invoice for all, 2 one per bill), currency, rate, rule.
        if (document.getElementById('lOK').value > 0) {
            window.returnValue = ['lOK', 'ctCurrencyType', 'nmUSDExchangeRate', 'mtInvoRullNo'].map(function (s) { return document.getElementById(s).value; }).join('|');
            if (window.opener) window.close();
        }
    </script>
</body>
</html>
