<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSHBLFeeQuickGroup" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>快速录入运输费用</title>
    <script type="text/javascript" src="../FMSFee.js"></script>
    <script type="text/javascript">
        // A row's tax (column colTax) and the amount less tax (colNet) from its amount (colAmount) at the row's rate (colRate: 1060 6%, 1090 9%, 1130 13%).
        function calculate(row, colRate, colAmount, colNet) {
            var r = { '1060': 0.06, '1090': 0.09, '1130': 0.13 }[FeeCell(row, colRate).value] || 0, a = parseFloat(FeeCell(row, colAmount).value);
            if (!isNaN(a)) FeeCell(row, colNet).value = Math.round(a / (1 + r) * 100) / 100;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用组</td><td><cc1:CtlMT ID="mtFeeGroupNo" runat="server" MTType="700" AttEvents="onchange|this.form.submit()" /></td></tr>
        </table>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="93101" />
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
</body>
</html>
