<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSHBLFeeQuickGroup" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>快速录入费用</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用组</td><td><cc1:CtlMT ID="mtFeeGroupNo" runat="server" MTType="700" AttEvents="onchange|this.form.submit()" /></td></tr>
        </table>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="8603" />
        <table>
            <tr><td>应收本币</td><td><cc1:CtlNumber ID="nmIncomeRMB" runat="server" /></td><td>应付本币</td><td><cc1:CtlNumber ID="nmCostRMB" runat="server" /></td><td>本币利润</td><td><cc1:CtlNumber ID="nmRMBProfit" runat="server" /></td></tr>
            <tr><td>应收美元</td><td><cc1:CtlNumber ID="nmIncomeUSD" runat="server" /></td><td>应付美元</td><td><cc1:CtlNumber ID="nmCostUSD" runat="server" /></td><td>美元利润</td><td><cc1:CtlNumber ID="nmUSDProfit" runat="server" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
</body>
</html>
