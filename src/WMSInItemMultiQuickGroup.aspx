<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInItemMultiQuickGroup" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>批量上架</title>
    <script type="text/javascript">
        function WMSCell(r, c) { return c < 0 ? null : document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function WMSCellNum(r, c) { var o = WMSCell(r, c); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        function WMSCellSet(r, c, v) { var o = WMSCell(r, c); if (o) o.value = Math.round(v * 10000) / 10000; }
        // a row's totals: pieces = packages x pieces a package; volume = length x width x height;
        // amount, total weight and total volume go with the pieces (a column the grid lacks is -1)
        function OnGridTotalQty(r, lLen, lWid, lHei, lPkg, lVol, lPri, lAmount, lWt, lTolWt, lTolVol, lPerPkg, lQty) {
            if (WMSCellNum(r, lPkg) > 0 && WMSCellNum(r, lPerPkg) > 0) WMSCellSet(r, lQty, WMSCellNum(r, lPkg) * WMSCellNum(r, lPerPkg));
            if (WMSCellNum(r, lLen) > 0 && WMSCellNum(r, lWid) > 0 && WMSCellNum(r, lHei) > 0) WMSCellSet(r, lVol, WMSCellNum(r, lLen) * WMSCellNum(r, lWid) * WMSCellNum(r, lHei));
            WMSCellSet(r, lAmount, WMSCellNum(r, lPri) * WMSCellNum(r, lQty));
            WMSCellSet(r, lTolWt, WMSCellNum(r, lWt) * WMSCellNum(r, lQty));
            WMSCellSet(r, lTolVol, WMSCellNum(r, lVol) * WMSCellNum(r, lQty));
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div>LocationNo: <cc1:CtlMT ID="mtLocationNo" runat="server" MTType="9521" /></div>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="16103" NewRowCount="0" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="16102" />
    </form>
    <input type="hidden" id="bOK" value="<%= bOK ? "1" : "0" %>" />
    <script type="text/javascript">if (document.getElementById('bOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
