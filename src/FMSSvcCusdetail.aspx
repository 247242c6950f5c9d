<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSSvcCusdetail" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>报关明细</title>
    <script type="text/javascript">
        function ItemNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function calculate() { document.getElementById('nmAmount').value = Math.round(ItemNum('nmOrderQty') * ItemNum('nmUnitPrice') * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlText ID="txtPOSONo" runat="server" />
            <cc1:CtlMT ID="mtMatnrNo" runat="server" MTType="651" />
            <cc1:CtlText ID="txtCargoNo" runat="server" />
            <cc1:CtlNumber ID="nmOrderQty" runat="server" />
            <cc1:CtlNumber ID="nmOrderNetWT" runat="server" />
            <cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" />
            <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="9000603" />
            <cc1:CtlNumber ID="nmUnitPrice" runat="server" />
            <cc1:CtlNumber ID="nmAmount" runat="server" />
            <cc1:CtlNumber ID="nmRalUnitPrice" runat="server" />
            <cc1:CtlNumber ID="nmTolAmount" runat="server" />
            <cc1:CtlNumber ID="nmOrderVol" runat="server" />
            <cc1:CtlText ID="txtUNO" runat="server" />
            <cc1:CtlMT ID="MTOrgCountryNo" runat="server" MTType="1301" />
            <cc1:CtlText ID="txtClassNo" runat="server" />
            <cc1:CtlText ID="txtDNSNNo" runat="server" />
            <cc1:CtlConst ID="ctUnitType" runat="server" ConstType="9001710" />
            <cc1:CtlText ID="txtInvoCode" runat="server" />
            <cc1:CtlNumber ID="nmShippedQty" runat="server" />
            <cc1:CtlText ID="txtExemption" runat="server" />
            <cc1:CtlText ID="txttariff" runat="server" />
            <cc1:CtlText ID="txtincrement" runat="server" />
            <cc1:CtlText ID="txtcertificate" runat="server" />
            <cc1:CtlText ID="txtCargoNameE" runat="server" />
            <cc1:CtlText ID="txtCargoName" runat="server" />
            <cc1:CtlText ID="txtGRemarks" runat="server" />
            <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
