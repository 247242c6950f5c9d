<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSMBLAERec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>空运出口主单</title>
    <script type="text/javascript">
        function FMSNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckAirMBLCode() { var v = document.getElementById('txtDRCode').value.replace(/[\s-]/g, '');
            if (v == '') return; if (!/^\d{8}$/.test(v) || parseInt(v.substr(0, 7), 10) % 7 != parseInt(v.charAt(7), 10)) alert('主单号应为8位数字, 末位为前7位除以7的余数!'); }
        function FMSFeeWeight() { return Math.max(FMSNum('nmPreWT'), Math.round(FMSNum('nmPreVol') * 1000000 / 6000 * 100) / 100); }
        function OnCheckFeeWeightCount() { document.getElementById('nmPreFeeWeightCount').value = FMSFeeWeight(); }
        function OnCheckAirBLFeeCount() { if (FMSNum('nmPreFeeWeightCount') < FMSFeeWeight()) alert('计费重量小于毛重与体积重量的较大者 ' + FMSFeeWeight()); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>OrderBillCode</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td></tr>
            <tr><td>AirCarrierCode</td><td><cc1:CtlText ID="txtAirCarrierCode" runat="server" /></td></tr>
            <tr><td>DRCode</td><td><cc1:CtlText ID="txtDRCode" runat="server" /></td></tr>
            <tr><td>WholePartType</td><td><cc1:CtlConst ID="cWholePartType" runat="server" ConstType="9002101" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="cAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="cImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>MBLNote</td><td><cc1:CtlText ID="txtMBLNote" runat="server" /></td></tr>
            <tr><td>OPDepNo</td><td><cc1:CtlMT ID="mtOPDepNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OpNo</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>LoadingPortNo</td><td><cc1:CtlMT ID="mtLoadingPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>MiddlePortNo</td><td><cc1:CtlMT ID="mtMiddlePortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>MiddlePort1No</td><td><cc1:CtlMT ID="mtMiddlePort1No" runat="server" MTType="1702" /></td></tr>
            <tr><td>MiddlePort2No</td><td><cc1:CtlMT ID="mtMiddlePort2No" runat="server" MTType="1702" /></td></tr>
            <tr><td>DeliveryPortNo</td><td><cc1:CtlMT ID="mtDeliveryPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>VessleNo</td><td><cc1:CtlMT ID="mtVessleNo" runat="server" MTType="7" /></td></tr>
            <tr><td>VessleName</td><td><cc1:CtlText ID="txtVessleName" runat="server" /></td></tr>
            <tr><td>CarrierNo</td><td><cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>ShippingDate</td><td><cc1:CtlDate ID="dtShippingDate" runat="server" /></td></tr>
            <tr><td>ArriveDate</td><td><cc1:CtlDate ID="dtArriveDate" runat="server" /></td></tr>
            <tr><td>ATDDate</td><td><cc1:CtlDate ID="dtATDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>ATADate</td><td><cc1:CtlDate ID="dtATADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>SingleType</td><td><cc1:CtlConst ID="cSingleType" runat="server" ConstType="9008712" /></td></tr>
            <tr><td>TransModeType</td><td><cc1:CtlConst ID="ctTransModeType" runat="server" ConstType="9008713" /></td></tr>
            <tr><td>FCLFlag</td><td><cc1:CtlConst ID="cFCLFlag" runat="server" ConstType="9008701" /></td></tr>
            <tr><td>MstPayModeType</td><td><cc1:CtlConst ID="cMstPayModeType" runat="server" ConstType="9008714" /></td></tr>
            <tr><td>PreQty</td><td><cc1:CtlNumber ID="nmPreQty" runat="server" /></td></tr>
            <tr><td>PreWT</td><td><cc1:CtlNumber ID="nmPreWT" runat="server" /></td></tr>
            <tr><td>PreVol</td><td><cc1:CtlNumber ID="nmPreVol" runat="server" /></td></tr>
            <tr><td>PreFeeWeightCount</td><td><cc1:CtlNumber ID="nmPreFeeWeightCount" runat="server" /></td></tr>
            <tr><td>SubQty</td><td><cc1:CtlNumber ID="nmSubQty" runat="server" /></td></tr>
            <tr><td>SubWT</td><td><cc1:CtlNumber ID="nmSubWT" runat="server" /></td></tr>
            <tr><td>SubVol</td><td><cc1:CtlNumber ID="nmSubVol" runat="server" /></td></tr>
            <tr><td>PackageNo</td><td><cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></td></tr>
            <tr><td>TurnoffNo</td><td><cc1:CtlText ID="txtTurnoffNo" runat="server" /></td></tr>
            <tr><td>AllContainerChar</td><td><cc1:CtlText ID="txtAllContainerChar" runat="server" /></td></tr>
            <tr><td>BookingAgentNo</td><td><cc1:CtlMT ID="mtBookingAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>AgentNo</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ShipperNo</td><td><cc1:CtlMT ID="mtShipperNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ConsigneeNo</td><td><cc1:CtlMT ID="mtConsigneeNo" runat="server" MTType="7" /></td></tr>
            <tr><td>Shipper</td><td><cc1:CtlText ID="txtShipper" runat="server" /></td></tr>
            <tr><td>Consignee</td><td><cc1:CtlText ID="txtConsignee" runat="server" /></td></tr>
            <tr><td>NotifierNo</td><td><cc1:CtlMT ID="mtNotifierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>OBLFeeNote</td><td><cc1:CtlText ID="txtOBLFeeNote" runat="server" /></td></tr>
            <tr><td>Notifier</td><td><cc1:CtlText ID="txtNotifier" runat="server" /></td></tr>
            <tr><td>CargoName</td><td><cc1:CtlText ID="txtCargoName" runat="server" /></td></tr>
            <tr><td>Mark</td><td><cc1:CtlText ID="txtMark" runat="server" /></td></tr>
            <tr><td>WearHouseNo</td><td><cc1:CtlMT ID="mtWearHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>CusLinkManNo</td><td><cc1:CtlMT ID="mtCusLinkManNo" runat="server" MTType="1" /></td></tr>
            <tr><td>CusAgentTel</td><td><cc1:CtlText ID="txtCusAgentTel" runat="server" /></td></tr>
            <tr><td>CusAgentQQ</td><td><cc1:CtlText ID="txtCusAgentQQ" runat="server" /></td></tr>
            <tr><td>CusAgentMail</td><td><cc1:CtlText ID="txtCusAgentMail" runat="server" /></td></tr>
            <tr><td>OPAgentNo</td><td><cc1:CtlMT ID="mtOPAgentNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPLinkManNo</td><td><cc1:CtlMT ID="mtOPLinkManNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPAgentTel</td><td><cc1:CtlText ID="txtOPAgentTel" runat="server" /></td></tr>
            <tr><td>OPAgentQQ</td><td><cc1:CtlText ID="txtOPAgentQQ" runat="server" /></td></tr>
            <tr><td>OPAgentMail</td><td><cc1:CtlText ID="txtOPAgentMail" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput&&!SysChkFormInput())return false" /> <input type="button" id="BtnCopy" runat="server" value="复制" /></td></tr>
        </table>
    </form>
</body>
</html>
