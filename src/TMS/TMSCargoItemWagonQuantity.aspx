<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCargoItemWagonQuantity" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车皮到站数量</title>
    <script type="text/javascript">
        function GridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function GridNum(r, c) { var v = parseFloat(GridCell(r, c).value); return isNaN(v) ? 0 : v; }
        // The weight of the bad (short) pieces: their count times the weight a piece.
        function OnGridTotalBadQty(r, lQty, lWT, lPerWT) { GridCell(r, lWT).value = Math.round(GridNum(r, lQty) * GridNum(r, lPerWT) * 1000) / 1000; }
        function OnGridTotalSmallQty(r, lQty, lWT, lPerWT) { OnGridTotalBadQty(r, lQty, lWT, lPerWT); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>到站时间</td><td><cc1:CtlDate ID="dtOrderNode9Date" runat="server" ShowTime="true" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="19000" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
