<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSHBLChangeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单改单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>MasterCode</td><td><cc1:CtlText ID="txtMasterCode" runat="server" /></td></tr>
            <tr><td>MBLCode</td><td><cc1:CtlText ID="txtMBLCode" runat="server" /></td></tr>
            <tr><td>BLCode</td><td><cc1:CtlText ID="txtBLCode" runat="server" /></td></tr>
            <tr><td>CusBLCode</td><td><cc1:CtlText ID="txtCusBLCode" runat="server" /></td></tr>
            <tr><td>CusNo</td><td><cc1:CtlMT ID="mtCusNo" runat="server" MTType="7" /></td></tr>
            <tr><td>FCLFlag</td><td><cc1:CtlConst ID="ctFCLFlag" runat="server" ConstType="9008701" /></td></tr>
            <tr><td>Mode</td><td><cc1:CtlConst ID="ctMode" runat="server" ConstType="9008709" /></td></tr>
            <tr><td>ShipperNo</td><td><cc1:CtlMT ID="mtShipperNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ETDDate</td><td><cc1:CtlDate ID="dtETDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>ETADate</td><td><cc1:CtlDate ID="dtETADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>FullNameShipperNo</td><td><cc1:CtlMT ID="mtFullNameShipperNo" runat="server" MTType="7" /></td></tr>
            <tr><td>Shipper</td><td><cc1:CtlText ID="txtShipper" runat="server" /></td></tr>
            <tr><td>JobOperator</td><td><cc1:CtlText ID="txtJobOperator" runat="server" /></td></tr>
            <tr><td>JobOperator</td><td><cc1:CtlMT ID="mtJobOperator" runat="server" MTType="1" /></td></tr>
            <tr><td>Channel</td><td><cc1:CtlConst ID="ctChannel" runat="server" ConstType="9008710" /></td></tr>
            <tr><td>FullNameShipperName</td><td><cc1:CtlText ID="txtFullNameShipperName" runat="server" /></td></tr>
            <tr><td>CarrierName</td><td><cc1:CtlText ID="txtCarrierName" runat="server" /></td></tr>
            <tr><td>CustomerNo</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ATADate</td><td><cc1:CtlDate ID="dtATADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>WMCount</td><td><cc1:CtlNumber ID="nmWMCount" runat="server" /></td></tr>
            <tr><td>CustomerName</td><td><cc1:CtlText ID="txtCustomerName" runat="server" /></td></tr>
            <tr><td>VessleName</td><td><cc1:CtlText ID="txtVessleName" runat="server" /></td></tr>
            <tr><td>Voyage</td><td><cc1:CtlText ID="txtVoyage" runat="server" /></td></tr>
            <tr><td>CarrierNo</td><td><cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>AgentNo</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>AgentName</td><td><cc1:CtlText ID="txtAgentName" runat="server" /></td></tr>
            <tr><td>ChangeDocDate</td><td><cc1:CtlDate ID="dtChangeDocDate" runat="server" /></td></tr>
            <tr><td>ReservationDate</td><td><cc1:CtlDate ID="dtReservationDate" runat="server" /></td></tr>
            <tr><td>ArrivalNoticeDate</td><td><cc1:CtlDate ID="dtArrivalNoticeDate" runat="server" /></td></tr>
            <tr><td>BookingDate</td><td><cc1:CtlDate ID="dtBookingDate" runat="server" /></td></tr>
            <tr><td>HBLOverDate</td><td><cc1:CtlDate ID="dtHBLOverDate" runat="server" /></td></tr>
            <tr><td>HOPNo</td><td><cc1:CtlMT ID="mtHOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>HBillNote</td><td><cc1:CtlText ID="txtHBillNote" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>OPSessionNo</td><td><cc1:CtlMT ID="mtOPSessionNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPFeeFlag</td><td><cc1:CtlConst ID="ctOPFeeFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>JOBOperDate</td><td><cc1:CtlDate ID="dtJOBOperDate" runat="server" /></td></tr>
            <tr><td>EMail</td><td><cc1:CtlText ID="txtEMail" runat="server" /></td></tr>
            <tr><td>CargoType</td><td><cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>TradeModeType</td><td><cc1:CtlConst ID="ctTradeModeType" runat="server" ConstType="9008711" /></td></tr>
            <tr><td>PackageNo</td><td><cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></td></tr>
            <tr><td>PreQty</td><td><cc1:CtlNumber ID="nmPreQty" runat="server" /></td></tr>
            <tr><td>PreWT</td><td><cc1:CtlNumber ID="nmPreWT" runat="server" /></td></tr>
            <tr><td>PreVol</td><td><cc1:CtlNumber ID="nmPreVol" runat="server" /></td></tr>
            <tr><td>Package</td><td><cc1:CtlText ID="txtPackage" runat="server" /></td></tr>
            <tr><td>DSVPIC</td><td><cc1:CtlText ID="txtDSVPIC" runat="server" /></td></tr>
            <tr><td>ReservationPersonName</td><td><cc1:CtlText ID="txtReservationPersonName" runat="server" /></td></tr>
            <tr><td>PromiseDate</td><td><cc1:CtlDate ID="dtPromiseDate" runat="server" /></td></tr>
            <tr><td>SectionNo</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>VessleNo</td><td><cc1:CtlMT ID="mtVessleNo" runat="server" MTType="7" /></td></tr>
            <tr><td>CusPerNo</td><td><cc1:CtlMT ID="mtCusPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MiddlePortNo</td><td><cc1:CtlMT ID="mtMiddlePortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>HBLSalesNo</td><td><cc1:CtlMT ID="mtHBLSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPDepNo</td><td><cc1:CtlMT ID="mtOPDepNo" runat="server" MTType="1" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>LoadingPortNo</td><td><cc1:CtlMT ID="mtLoadingPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>LoadingPortName</td><td><cc1:CtlText ID="txtLoadingPortName" runat="server" /></td></tr>
            <tr><td>DeliveryPortNo</td><td><cc1:CtlMT ID="mtDeliveryPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>DeliveryPortName</td><td><cc1:CtlText ID="txtDeliveryPortName" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td>MatchFlag</td><td><cc1:CtlConst ID="ctMatchFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>MatchDate</td><td><cc1:CtlDate ID="dtMatchDate" runat="server" /></td></tr>
            <tr><td>MatchPersonNo</td><td><cc1:CtlMT ID="mtMatchPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ReservationFlag</td><td><cc1:CtlConst ID="ctReservationFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>dtcusReservationDate</td><td><cc1:CtlDate ID="dtcusReservationDate" runat="server" /></td></tr>
            <tr><td>ReservationPersonNo</td><td><cc1:CtlMT ID="mtReservationPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ChangeDocFlag</td><td><cc1:CtlConst ID="ctChangeDocFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>ChangeDocDate_1</td><td><cc1:CtlDate ID="dtChangeDocDate_1" runat="server" /></td></tr>
            <tr><td>ChangeDocPersonNo</td><td><cc1:CtlMT ID="mtChangeDocPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>AppKPFlag</td><td><cc1:CtlConst ID="ctAppKPFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>AppKPDate</td><td><cc1:CtlDate ID="dtAppKPDate" runat="server" /></td></tr>
            <tr><td>AppKPName</td><td><cc1:CtlText ID="txtAppKPName" runat="server" /></td></tr>
            <tr><td>KPFlag</td><td><cc1:CtlConst ID="ctKPFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>KPDate</td><td><cc1:CtlDate ID="dtKPDate" runat="server" /></td></tr>
            <tr><td>KPPersonNo</td><td><cc1:CtlMT ID="mtKPPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ChkAccFlag</td><td><cc1:CtlConst ID="ctChkAccFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>ChkAccDate</td><td><cc1:CtlDate ID="dtChkAccDate" runat="server" /></td></tr>
            <tr><td>ChkAccPersonNo</td><td><cc1:CtlMT ID="mtChkAccPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ReturnFlag</td><td><cc1:CtlConst ID="ctReturnFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>ReturnDate</td><td><cc1:CtlDate ID="dtReturnDate" runat="server" /></td></tr>
            <tr><td>ReturnPersonNo</td><td><cc1:CtlMT ID="mtReturnPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>FinFlag</td><td><cc1:CtlConst ID="ctFinFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>FinDate</td><td><cc1:CtlDate ID="dtFinDate" runat="server" /></td></tr>
            <tr><td>FinPerNo</td><td><cc1:CtlMT ID="mtFinPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnOperate" runat="server" Text="操作" /> <input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnAllowOrder" runat="server" value="允许改单" /> <input type="button" id="BtnHD" runat="server" value="核单" /> <input type="button" id="BtnLiveOrder" runat="server" value="激活" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
