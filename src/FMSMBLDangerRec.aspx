<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSMBLDangerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>危险品</title>
    <script type="text/javascript">
        // Fills the goods' data from the dangerous goods master (MTDanger) by the UN code entered.
        function GetDangerInfo() {
            var un = document.getElementById('txtUNCode').value, x = new XMLHttpRequest();
            if (!un) return;
            x.open('GET', 'MTDanger.aspx?MainKey=' + encodeURIComponent(un), true);
            x.onload = function () {
                var d = new DOMParser().parseFromString(x.responseText, 'text/html'), m = { txtClassCode: 'txtClass', txtPackage: 'txtPackage', txtEMS: 'txtEms', txtIMDGCode: 'txtIMDGCode', txtFlashPoint: 'txtFlashPoint', txtProperShpNameC: 'txtDangerNameC', txtProperShpName: 'txtTransName' };
                var g = function (id) { var e = d.getElementById(id); return e ? e.value : ''; };
                if (g('txtUNCode') != un) return;
                for (var k in m) document.getElementById(k).value = g(m[k]);
            };
            x.send();
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>UN编号</td><td><cc1:CtlText ID="txtUNCode" runat="server" /></td></tr>
            <tr><td>类别</td><td><cc1:CtlText ID="txtClassCode" runat="server" /></td></tr>
            <tr><td>MFAG</td><td><cc1:CtlText ID="txtMFAGCode" runat="server" /></td></tr>
            <tr><td>IMDG页码</td><td><cc1:CtlText ID="txtIMDGCode" runat="server" /></td></tr>
            <tr><td>包装</td><td><cc1:CtlText ID="txtPackage" runat="server" /></td></tr>
            <tr><td>品名(英)</td><td><cc1:CtlText ID="txtProperShpName" runat="server" /></td></tr>
            <tr><td>品名(中)</td><td><cc1:CtlText ID="txtProperShpNameC" runat="server" /></td></tr>
            <tr><td>闪点</td><td><cc1:CtlText ID="txtFlashPoint" runat="server" /></td></tr>
            <tr><td>EMS</td><td><cc1:CtlText ID="txtEMS" runat="server" /></td></tr>
            <tr><td>海洋污染</td><td><cc1:CtlConst ID="ctMarinePollute" runat="server" ConstType="9001701" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtDangerNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
