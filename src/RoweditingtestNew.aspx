<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.RoweditingtestNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>凭证分录编辑</title>
    <script type="text/javascript" src="Rowediting.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <table border="1" cellspacing="0"><thead><tr id="GridHead"></tr></thead><tbody id="GridBody"></tbody></table>
        <input type="button" value="新增行" onclick="GridAdd(cols, {})" />
        <input type="hidden" name="entities" id="entities" />
        <cc1:CtlText ID="txttest" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" onclick="GridSave();" />
    </form>
    <script type="text/javascript">
        var cols = [['voucherfeeid', ''], ['FeeNote', '摘要'], ['FinFeeTypeNo', '科目', 'lstItem'], ['FeeTypeName', '科目名称'],
            ['CurrencyType', '币种', 'lstCurr', 1], ['CreditDebitType', '借贷', 'lstSide', 1], ['feeamount', '原币金额'], ['VouExchRate', '汇率'],
            ['voudebitfee', '借方金额'], ['VouCreditFee', '贷方金额'], ['VouObjectNo', '往来单位', 'lstObject'], ['VouSessionNo', '小组', 'lstSection'],
            ['VouCostCenterNo', '利润中心', 'lstCenter'], ['VouUserNo', '人员', 'lstUser'], ['FinItemProjectType', '项目', 'lstProject', 1]];
        GridList('lstItem', <%= sasss ?? "[]" %>); GridList('lstSide', <%= sasss1 ?? "[]" %>, 1); GridList('lstCurr', <%= sasss2 ?? "[]" %>, 1);
        GridList('lstSection', <%= sasss4 ?? "[]" %>); GridList('lstUser', <%= sasss5 ?? "[]" %>); GridList('lstCenter', <%= sasss6 ?? "[]" %>);
        GridList('lstObject', <%= sasss7 ?? "[]" %>); GridList('lstProject', <%= sasss8 ?? "[]" %>, 1);
        GridHead(cols);
        (<%= string.IsNullOrEmpty(loadinjson) ? "[]" : loadinjson %>).forEach(function (o) { GridAdd(cols, o); });
    </script>
</body>
</html>
