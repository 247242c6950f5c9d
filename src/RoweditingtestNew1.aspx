<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.RoweditingtestNew1" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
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
        var cols = [['id', ''], ['zhaiyao', '摘要'], ['kemubianhao', '科目编号', 'lstItem'], ['kemumingcheng', '科目名称'], ['bizhong', '币种', 'lstCurr'],
            ['jiefangyuanbijine', '借方原币'], ['daifangyuanbijine', '贷方原币'], ['huilv', '汇率'], ['credit', '借方本币'], ['debit', '贷方本币'],
            ['wanglaifuzhu', '往来辅助', 'lstObject', 1], ['fengongsifuzhu', '分公司辅助', 'lstDepartment', 1], ['bumenfuzhu', '部门辅助', 'lstSection', 1],
            ['lirunzhongxinfuzhu', '利润中心辅助', 'lstCenter', 1], ['renyuanfuzhu', '人员辅助', 'lstUser', 1], ['xiangmufuzhu', '项目辅助', 'lstProject']];
        GridList('lstItem', <%= sasss ?? "[]" %>); GridList('lstCurr', <%= sasss2 ?? "[]" %>); GridList('lstDepartment', <%= sasss3 ?? "[]" %>, 1);
        GridList('lstSection', <%= sasss4 ?? "[]" %>, 1); GridList('lstUser', <%= sasss5 ?? "[]" %>, 1); GridList('lstCenter', <%= sasss6 ?? "[]" %>, 1);
        GridList('lstObject', <%= sasss7 ?? "[]" %>, 1); GridList('lstProject', <%= sasss8 ?? "[]" %>);
        GridHead(cols);
        ((<%= string.IsNullOrEmpty(loadinjson) ? "{}" : loadinjson %>).rows || []).forEach(function (o) { GridAdd(cols, o); });
    </script>
</body>
</html>
