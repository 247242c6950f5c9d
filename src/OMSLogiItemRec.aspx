<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OMSLogiItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货物明细</title>
    <script type="text/javascript">
        function LogiNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function LogiSet(s, v) { document.getElementById(s).value = Math.round(v * 10000) / 10000; }
        // The line's totals from its quantity, as the line computes them when saved.
        function OnCheckAmount() {
            var q = LogiNum('nmLogiItemQty');
            if (LogiNum('nmLogiItemLen') > 0 && LogiNum('nmLogiItemWid') > 0 && LogiNum('nmLogiItemHei') > 0) LogiSet('nmLogiItemPerVol', LogiNum('nmLogiItemLen') * LogiNum('nmLogiItemWid') * LogiNum('nmLogiItemHei'));
            LogiSet('nmLogiItemAmount', Math.round(q * LogiNum('nmLogiItemPri') * 100) / 100);
            LogiSet('nmLogiItemWT', q * LogiNum('nmLogiItemPerWT'));
            LogiSet('nmLogiItemVol', q * LogiNum('nmLogiItemPerVol'));
            if (LogiNum('nmLogiQtyPerPkg') > 0) LogiSet('nmLogiPkgQty', Math.ceil(q / LogiNum('nmLogiQtyPerPkg')));
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlMT ID="mtLogiItemCargoNo" runat="server" MTType="651" />
            <cc1:CtlText ID="txtLogiItemStyleNo" runat="server" />
            <cc1:CtlText ID="txtLogiItemCodeNo" runat="server" />
            <cc1:CtlText ID="txtLogiItemRow" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemQty" runat="server" />
            <cc1:CtlNumber ID="nmLogiPkgQty" runat="server" />
            <cc1:CtlNumber ID="nmLogiQtyPerPkg" runat="server" />
            <cc1:CtlMT ID="txtLogiItemPackage" runat="server" MTType="1302" />
            <cc1:CtlNumber ID="nmLogiItemPri" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemAmount" runat="server" />
            <cc1:CtlConst ID="ctLogiItemStatus" runat="server" ConstType="9001704" />
            <cc1:CtlText ID="txtLogiItemCode" runat="server" />
            <cc1:CtlText ID="txtLogiItemHSCode" runat="server" />
            <cc1:CtlDate ID="dtProductionDate" runat="server" />
            <cc1:CtlDate ID="dtExpiryDate" runat="server" />
            <cc1:CtlText ID="txtLogiItemColor" runat="server" />
            <cc1:CtlText ID="txtLogiItemCargoModel" runat="server" />
            <cc1:CtlText ID="txtLogiItemDesc" runat="server" />
            <cc1:CtlText ID="txtLogiItemNote" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemVol" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemWT" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemPerWT" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemPerNetWT" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemPerVol" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemLen" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemWid" runat="server" />
            <cc1:CtlNumber ID="nmLogiItemHei" runat="server" />
            <cc1:CtlMT ID="mtLoadingAddrNo" runat="server" MTType="1700" />
            <cc1:CtlMT ID="mtDeliveryAddrNo" runat="server" MTType="1700" />
            <cc1:CtlConst ID="ctLogiItemType" runat="server" ConstType="9001703" />
            <cc1:CtlText ID="txtLocationNote" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch1No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch2No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch3No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch4No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch5No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch6No" runat="server" />
            <cc1:CtlText ID="txtLogiItemMatch7No" runat="server" />
            <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
            <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
            <input type="button" id="BtnNew" runat="server" value="新增" />
    </form>
</body>
</html>
