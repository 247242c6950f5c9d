<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSStockItemSmallRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>库存小件</title>
    <script type="text/javascript">
        // The small part of the item: at most what the item holds as loaded; weight and volume follow the pieces.
        var StkWhole = {};
        function StkNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function StkCap(s) { if (StkWhole[s] > 0 && StkNum(s) > StkWhole[s]) document.getElementById(s).value = StkWhole[s]; }
        function CargoItemQty() {
            StkCap('nmCargoItemQty');
            if (StkWhole.nmCargoItemQty > 0) {
                var f = StkNum('nmCargoItemQty') / StkWhole.nmCargoItemQty;
                document.getElementById('nmCargoItemWT').value = Math.round(StkWhole.nmCargoItemWT * f * 1000) / 1000;
                document.getElementById('nmCargoItemVol').value = Math.round(StkWhole.nmCargoItemVol * f * 1000) / 1000;
            }
        }
        function CargoItemWT() { StkCap('nmCargoItemWT'); }
        function CargoItemVol() { StkCap('nmCargoItemVol'); }
        window.onload = function () { ['nmCargoItemQty', 'nmCargoItemWT', 'nmCargoItemVol'].forEach(function (s) { StkWhole[s] = StkNum(s); }); };
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>货物</td><td><cc1:CtlMT ID="mtTrkCargoNo" runat="server" MTType="1600" /></td></tr>
            <tr><td>货物编码</td><td><cc1:CtlText ID="txtCargoItemCodeNo" runat="server" /></td></tr>
            <tr><td>站点</td><td><cc1:CtlMT ID="mtStockSiteNo" runat="server" MTType="1500" /></td></tr>
            <tr><td>小件数</td><td><cc1:CtlNumber ID="nmCargoItemQty" runat="server" /></td></tr>
            <tr><td>小件重量</td><td><cc1:CtlNumber ID="nmCargoItemWT" runat="server" /></td></tr>
            <tr><td>小件体积</td><td><cc1:CtlNumber ID="nmCargoItemVol" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname;" /></div>
    </form>
</body>
</html>
