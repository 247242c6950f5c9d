<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.DRPOutPreItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出库预约货物</title>
    <script type="text/javascript">
        function PreNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckAmount() {
            if (PreNum('nmOutPrePackageQty') > 0 && PreNum('nmOutPreQtyPerPackage') > 0) document.getElementById('nmOutPreItemQty').value = PreNum('nmOutPrePackageQty') * PreNum('nmOutPreQtyPerPackage');
            document.getElementById('nmOutPreItemAmount').value = Math.round(PreNum('nmOutPreItemQty') * PreNum('nmOutPreItemPri') * 100) / 100;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <div>OutPreItemCargoNo: <cc1:CtlMT ID="mtOutPreItemCargoNo" runat="server" MTType="651" /></div>
        <cc1:CtlText ID="txtOutPreItemCargoNo" runat="server" Visible="false" />
        <div>OutPreItemStyleNo: <cc1:CtlText ID="txtOutPreItemStyleNo" runat="server" /></div>
        <div>OutPreItemCodeNo: <cc1:CtlText ID="txtOutPreItemCodeNo" runat="server" /></div>
        <div>OutPrePackageQty: <cc1:CtlNumber ID="nmOutPrePackageQty" runat="server" /></div>
        <div>OutPreQtyPerPackage: <cc1:CtlNumber ID="nmOutPreQtyPerPackage" runat="server" /></div>
        <div>OutPreItemQty: <cc1:CtlNumber ID="nmOutPreItemQty" runat="server" /></div>
        <div>OutPreItemPri: <cc1:CtlNumber ID="nmOutPreItemPri" runat="server" /></div>
        <div>OutPreItemAmount: <cc1:CtlNumber ID="nmOutPreItemAmount" runat="server" /></div>
        <div>OutPreItemCargoModel: <cc1:CtlText ID="txtOutPreItemCargoModel" runat="server" /></div>
        <div>PackageName: <cc1:CtlText ID="txtPackageName" runat="server" /></div>
        <div>InStockPkgQty: <cc1:CtlNumber ID="nmInStockPkgQty" runat="server" /></div>
        <div>InStockItemQty: <cc1:CtlNumber ID="nmInStockItemQty" runat="server" /></div>
        <div>OutPreItemOutQty: <cc1:CtlNumber ID="nmOutPreItemOutQty" runat="server" /></div>
        <div>OutPreItemCode: <cc1:CtlText ID="txtOutPreItemCode" runat="server" /></div>
        <div>ReadyPkgQty: <cc1:CtlNumber ID="nmReadyPkgQty" runat="server" /></div>
        <div>ReadyItemQty: <cc1:CtlNumber ID="nmReadyItemQty" runat="server" /></div>
        <div>OutPreItemColor: <cc1:CtlText ID="txtOutPreItemColor" runat="server" /></div>
        <div>OutPreItemHSCode: <cc1:CtlText ID="txtOutPreItemHSCode" runat="server" /></div>
        <div>OutPreItemDesc: <cc1:CtlText ID="txtOutPreItemDesc" runat="server" /></div>
        <div>OutPreItemNote: <cc1:CtlText ID="txtOutPreItemNote" runat="server" /></div>
        <div>OutPreItemTye: <cc1:CtlConst ID="ctOutPreItemTye" runat="server" ConstType="9002410" /></div>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
</body>
</html>
