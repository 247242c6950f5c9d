<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInItemSepRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>入库货物拆分</title>
    <script type="text/javascript">
        function SepNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckFee() { document.getElementById('nmInItemAmount').value = Math.round(SepNum('nmInItemQty') * SepNum('nmInItemPri') * 100) / 100; }
        function OnCheckAmount() { if (SepNum('nmInPackageQty') > 0 && SepNum('nmInQtyPrePackage') > 0) document.getElementById('nmInItemQty').value = SepNum('nmInPackageQty') * SepNum('nmInQtyPrePackage'); OnCheckFee(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <div>InItemCargoNo: <cc1:CtlMT ID="mtInItemCargoNo" runat="server" MTType="651" /></div>
        <div>InItemStatus: <cc1:CtlConst ID="ctInItemStatus" runat="server" ConstType="9002411" /></div>
        <div>InItemHSCode: <cc1:CtlMT ID="mtInItemHSCode" runat="server" /></div>
        <div>InPackageQty: <cc1:CtlNumber ID="nmInPackageQty" runat="server" /></div>
        <div>InQtyPrePackage: <cc1:CtlNumber ID="nmInQtyPrePackage" runat="server" /></div>
        <div>InItemQty: <cc1:CtlNumber ID="nmInItemQty" runat="server" /></div>
        <div>ProductionDate: <cc1:CtlDate ID="dtProductionDate" runat="server" /></div>
        <div>InItemLength: <cc1:CtlNumber ID="nmInItemLength" runat="server" /></div>
        <div>InItemWidth: <cc1:CtlNumber ID="nmInItemWidth" runat="server" /></div>
        <div>InItemHeight: <cc1:CtlNumber ID="nmInItemHeight" runat="server" /></div>
        <div>InItemWeight: <cc1:CtlNumber ID="nmInItemWeight" runat="server" /></div>
        <div>InItemPri: <cc1:CtlNumber ID="nmInItemPri" runat="server" /></div>
        <div>InItemAmount: <cc1:CtlNumber ID="nmInItemAmount" runat="server" /></div>
        <div>InItemStyleNo: <cc1:CtlText ID="txtInItemStyleNo" runat="server" /></div>
        <div>InItemColor: <cc1:CtlText ID="txtInItemColor" runat="server" /></div>
        <div>InItemPickTel: <cc1:CtlText ID="txtInItemPickTel" runat="server" /></div>
        <div>InItemNote: <cc1:CtlText ID="txtInItemNote" runat="server" /></div>
    </form>
    <script type="text/javascript"><%= strCheckForm %></script>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
