<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderItemQuick" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订单费用快速录入</title>
    <script type="text/javascript" src="../FMSFee.js"></script>
    <script type="text/javascript">
        // 税率、含税金额变更：税额 = 含税金额 × 税率 / (100 + 税率)
        function calculate(row, colRate, colTotal, colTax) {
            var r = { '1060': 6, '1090': 9, '1130': 13 }[FeeCell(row, colRate).value] || 0, t = parseFloat(FeeCell(row, colTotal).value);
            FeeCell(row, colTax).value = Math.round((isNaN(t) ? 0 : t) * r / (100 + r) * 100) / 100;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用模板</td><td><cc1:CtlMT ID="mtFeeGroupNo" runat="server" MTType="700" AttEvents="onchange|this.form.submit()" /></td></tr>
        </table>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="88005" />
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
</body>
</html>
