<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货物明细</title>
    <script type="text/javascript">
        function ItemNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        // 件数、单件重量/体积、长宽高、单价变更时重算重量、体积和金额
        function OnCheckAmount() {
            var q = ItemNum('nmCargoItemQty');
            if (ItemNum('nmCargoItemPerWT') > 0) document.getElementById('nmCargoItemWT').value = Math.round(q * ItemNum('nmCargoItemPerWT') * 1000) / 1000;
            var v = ItemNum('nmCargoItemLen') * ItemNum('nmCargoItemWid') * ItemNum('nmCargoItemHei');
            if (v > 0) document.getElementById('nmCargoItemPerVol').value = v;
            if (ItemNum('nmCargoItemPerVol') > 0) document.getElementById('nmCargoItemVol').value = Math.round(q * ItemNum('nmCargoItemPerVol') * 1000) / 1000;
            document.getElementById('nmCargoItemAmount').value = Math.round(q * ItemNum('nmCargoItemPri') * 100) / 100;
        }
        function G_DialogClose() { if (window.parent !== window && window.parent.G_DialogClose) window.parent.G_DialogClose(); else if (window.opener) window.close(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>货物</td><td><cc1:CtlMT ID="mtTrkCargoNo" runat="server" MTType="651" /></td><td>货物名称</td><td><cc1:CtlText ID="txtTrkCargoName" runat="server" /></td><td>物料号</td><td><cc1:CtlText ID="txtMaterialNumbers" runat="server" /></td></tr>
            <tr><td>包装件数</td><td><cc1:CtlNumber ID="nmCargoItemPkgQty" runat="server" /></td><td>规格</td><td><cc1:CtlText ID="txtCargoItemStyleNo" runat="server" /></td><td>重量</td><td><cc1:CtlNumber ID="nmCargoItemWT" runat="server" /></td></tr>
            <tr><td>货物类型</td><td><cc1:CtlConst ID="ctCargoItemType" runat="server" ConstType="9001703" /></td><td>车皮号</td><td><cc1:CtlText ID="txtCargoItemCodeNo" runat="server" /></td><td>包装</td><td><cc1:CtlText ID="txtCargoItemPackage" runat="server" /></td></tr>
            <tr><td>计划数量</td><td><cc1:CtlNumber ID="nmInPreQtyPrePackage" runat="server" /></td><td>件数</td><td><cc1:CtlNumber ID="nmCargoItemQty" runat="server" /></td><td>单件体积</td><td><cc1:CtlNumber ID="nmCargoItemPerVol" runat="server" /></td></tr>
            <tr><td>厂商</td><td><cc1:CtlText ID="txtUnNo" runat="server" /></td><td>单价</td><td><cc1:CtlNumber ID="nmCargoItemPri" runat="server" /></td><td>单件重量</td><td><cc1:CtlNumber ID="nmCargoItemPerWT" runat="server" /></td></tr>
            <tr><td>体积</td><td><cc1:CtlNumber ID="nmCargoItemVol" runat="server" /></td><td>金额</td><td><cc1:CtlNumber ID="nmCargoItemAmount" runat="server" /></td><td>长</td><td><cc1:CtlNumber ID="nmCargoItemLen" runat="server" /></td></tr>
            <tr><td>宽</td><td><cc1:CtlNumber ID="nmCargoItemWid" runat="server" /></td><td>高</td><td><cc1:CtlNumber ID="nmCargoItemHei" runat="server" /></td><td>行号</td><td><cc1:CtlText ID="txtCargoItemRow" runat="server" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>危险等级</td><td><cc1:CtlConst ID="ctDangerousLevel" runat="server" /></td></tr>
            <tr><td>页数</td><td><cc1:CtlNumber ID="nmPageNumber" runat="server" /></td><td>发货人</td><td><cc1:CtlText ID="txtItemShipper" runat="server" /></td><td>实际发货人</td><td><cc1:CtlText ID="txtItemActShipperName" runat="server" /></td></tr>
            <tr><td>发货电话</td><td><cc1:CtlText ID="txtItemShipperTel" runat="server" /></td><td>收货人</td><td><cc1:CtlText ID="txtConsignee" runat="server" /></td><td>实际收货人</td><td><cc1:CtlText ID="txtActConsignee" runat="server" /></td></tr>
            <tr><td>收货电话</td><td><cc1:CtlText ID="txtConsigneeTel" runat="server" /></td><td>备注</td><td><cc1:CtlText ID="txtCargoItemNote" runat="server" /></td><td>到站日期</td><td><cc1:CtlDate ID="dtRailWayStationDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="if(typeof SysChkFormInput!='function'||SysChkFormInput())document.getElementById('BtnSave').click();" />
            <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click();" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
            <input type="button" id="BtnNew" runat="server" value="新增" style="display:none" onclick="location.href=location.pathname+location.search.replace(/MainKey=\d*&?/,'');" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
