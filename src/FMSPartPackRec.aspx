<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSPartPackRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分批装箱</title>
    <script type="text/javascript">
        var FMSTodo = null;
        function FMSNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function FMSTodoGet() { if (!FMSTodo) FMSTodo = { q: FMSNum('nmConQty'), w: FMSNum('nmConWt'), v: FMSNum('nmConVol') }; return FMSTodo; }
        function Qtycalculate() { var t = FMSTodoGet(); if (t.q <= 0) return; var r = FMSNum('nmConQty') / t.q;
            document.getElementById('nmConWt').value = Math.round(t.w * r * 1000) / 1000; document.getElementById('nmConVol').value = Math.round(t.v * r * 1000) / 1000; }
        function Wtcalculate() { var t = FMSTodoGet(); if (FMSNum('nmConWt') > t.w && t.w > 0) alert('重量超过未装重量 ' + t.w); }
        function Volcalculate() { var t = FMSTodoGet(); if (FMSNum('nmConVol') > t.v && t.v > 0) alert('体积超过未装体积 ' + t.v); }
        window.onload = FMSTodoGet;
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>ConDetailID</td><td><cc1:CtlNumber ID="nmConDetailID" runat="server" /></td></tr>
            <tr><td>ConQty</td><td><cc1:CtlNumber ID="nmConQty" runat="server" /></td></tr>
            <tr><td>ConWt</td><td><cc1:CtlNumber ID="nmConWt" runat="server" /></td></tr>
            <tr><td>ConVol</td><td><cc1:CtlNumber ID="nmConVol" runat="server" /></td></tr>
            <tr><td>HSCODE</td><td><cc1:CtlText ID="txtHSCODE" runat="server" /></td></tr>
            <tr><td>CargoNameC</td><td><cc1:CtlText ID="txtCargoNameC" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
