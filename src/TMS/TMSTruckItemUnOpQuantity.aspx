<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSTruckItemUnOpQuantity" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>运输退包</title>
    <script type="text/javascript">
        function GridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function GridNum(r, c) { var o = GridCell(r, c); var v = o ? parseFloat(o.value) : 0; return isNaN(v) ? 0 : v; }
        // 退包件数变更：退包重量 = 退包件数 × 单件重量；退包不超过到达数量
        function OnGridLimit(r, cArri, cSmall) { var o = GridCell(r, cSmall); if (o && GridNum(r, cSmall) > GridNum(r, cArri)) o.value = GridNum(r, cArri); }
        function OnGridTotalQty(r, cArri, cSmall, cPer) { OnGridLimit(r, cArri, cSmall); var p = GridNum(r, cPer); var w = GridCell(r, cSmall + 1); if (p > 0 && w) w.value = Math.round(GridNum(r, cSmall) * p * 1000) / 1000; }
        function OnGridTotalWT(r, cArri, cSmall, cPer) { OnGridLimit(r, cArri, cSmall); }
        function OnGridTotalVol(r, cArri, cSmall, cPer) { OnGridLimit(r, cArri, cSmall); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td colspan="2"><b><%= strTitle %></b></td></tr>
            <tr><td>日期</td><td><cc1:CtlDate ID="dtOrderNode9Date" runat="server" ShowTime="true" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="88003" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
    <input type="hidden" id="lok" value="<%= lok %>" />
    <script type="text/javascript">if (document.getElementById('lok').value == '1' && window.parent !== window && window.parent.G_DialogClose) window.parent.G_DialogClose(1);</script>
</body>
</html>
