<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysQRCodeMake" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>生成二维码</title>
    <script type="text/javascript">
        function AutoFromToBarCode() {
            var f = document.getElementById('txtQRCodeFrom').value, n = parseInt(document.getElementById('nmPrintQty').value, 10);
            var m = /^(.*?)(\d+)$/.exec(f);
            if (!m || !(n > 0)) return;
            var s = String(parseInt(m[2], 10) + n - 1);
            while (s.length < m[2].length) s = '0' + s;
            document.getElementById('txtQRCodeTo').value = m[1] + s;
        }
        function isOK() {
            if (document.getElementById('txtQRCodeFrom').value == '' || document.getElementById('txtQRCodeTo').value == '') {
                alert('起始号和结束号不能为空'); return false;
            }
            return true;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>仓库</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" /></td></tr>
            <tr><td>打印数量</td><td><cc1:CtlNumber ID="nmPrintQty" runat="server" /></td></tr>
            <tr><td>起始号</td><td><cc1:CtlText ID="txtQRCodeFrom" runat="server" /></td></tr>
            <tr><td>结束号</td><td><cc1:CtlText ID="txtQRCodeTo" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
