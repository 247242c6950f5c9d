<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCargoItemQuick" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货物分拆</title>
    <script type="text/javascript">
        // 合计一列：件数、重量、体积之和须等于原货物
        function GridColSum(c) { var s = 0, i = 0, o; while ((o = document.getElementsByName('CtlGridEdit1$' + i + '_' + c)[0])) { var v = parseFloat(o.value); if (!isNaN(v)) s += v; i++; } return s; }
        function OnGridTotalQty(o, c) { document.getElementById('spTotal').innerHTML = '件数 ' + GridColSum(c); }
        function OnGridTotalWT(o, c) { document.getElementById('spTotal').innerHTML = '重量 ' + GridColSum(c); }
        function OnGridTotalVol(o, c) { document.getElementById('spTotal').innerHTML = '体积 ' + GridColSum(c); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>计划数量</td><td><cc1:CtlNumber ID="nmInPreQtyPrePackage" runat="server" /></td><td>合计</td><td><span id="spTotal"></span></td></tr>
            <tr><td colspan="4"><cc1:CtlEditGrid ID="CtlGridEdit1" runat="server" FormIndex="88001" NewRowCount="5" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
