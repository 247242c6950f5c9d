<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OMSBokingRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订舱</title>
    <script type="text/javascript">
        <%= strCheckForm %>
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>LSOrderCode</td><td><cc1:CtlText ID="txtLSOrderCode" runat="server" /></td></tr>
            <tr><td>POSONo</td><td><cc1:CtlText ID="txtPOSONo" runat="server" /></td></tr>
            <tr><td>OPDep1No</td><td><cc1:CtlMT ID="mtOPDep1No" runat="server" MTType="1" /></td></tr>
            <tr><td>ObjTypeIdx</td><td><cc1:CtlCheckList ID="chkObjTypeIdx" runat="server" ConstType="9008722" /></td></tr>
            <tr><td>ShiprevotionNo</td><td><cc1:CtlText ID="txtShiprevotionNo" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>HOPNo</td><td><cc1:CtlMT ID="mtHOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>CustomerNo</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>DeliveryDate</td><td><cc1:CtlDate ID="dtDeliveryDate" runat="server" /></td></tr>
            <tr><td>ShpAddress</td><td><cc1:CtlText ID="txtShpAddress" runat="server" /></td></tr>
            <tr><td>Contactor</td><td><cc1:CtlMT ID="mtContactor" runat="server" MTType="1" /></td></tr>
            <tr><td>Tel</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>Fax</td><td><cc1:CtlText ID="txtFax" runat="server" /></td></tr>
            <tr><td>Mail</td><td><cc1:CtlText ID="txtMail" runat="server" /></td></tr>
            <tr><td>AgentNo</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>LineFlag</td><td><cc1:CtlConst ID="ctLineFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>SuperFlag</td><td><cc1:CtlConst ID="ctSuperFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>Contactor1</td><td><cc1:CtlMT ID="mtContactor1" runat="server" MTType="1" /></td></tr>
            <tr><td>Tel1</td><td><cc1:CtlText ID="txtTel1" runat="server" /></td></tr>
            <tr><td>Fax1</td><td><cc1:CtlText ID="txtFax1" runat="server" /></td></tr>
            <tr><td>Mail1</td><td><cc1:CtlText ID="txtMail1" runat="server" /></td></tr>
            <tr><td>ActShipperNo</td><td><cc1:CtlMT ID="mtActShipperNo" runat="server" MTType="7" /></td></tr>
            <tr><td>SupplyType</td><td><cc1:CtlConst ID="ctSupplyType" runat="server" ConstType="9008705" /></td></tr>
            <tr><td>CustomerCode</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td></tr>
            <tr><td>Contactor2</td><td><cc1:CtlMT ID="mtContactor2" runat="server" MTType="1" /></td></tr>
            <tr><td>Tel2</td><td><cc1:CtlText ID="txtTel2" runat="server" /></td></tr>
            <tr><td>Fax2</td><td><cc1:CtlText ID="txtFax2" runat="server" /></td></tr>
            <tr><td>Mail2</td><td><cc1:CtlText ID="txtMail2" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>CargoType</td><td><cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>RadomFile</td><td><cc1:CtlCheckList ID="chkRadomFile" runat="server" ConstType="9008723" /></td></tr>
            <tr><td>AsignType</td><td><cc1:CtlConst ID="ctAsignType" runat="server" ConstType="9008716" /></td></tr>
            <tr><td>ArrCargoType</td><td><cc1:CtlConst ID="ctArrCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>OPSessionNo</td><td><cc1:CtlMT ID="mtOPSessionNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LodportNo</td><td><cc1:CtlMT ID="mtLodportNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>MiddlePortNo</td><td><cc1:CtlMT ID="mtMiddlePortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>DevportNo</td><td><cc1:CtlMT ID="mtDevportNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>ETDDate</td><td><cc1:CtlDate ID="dtETDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>ETADate</td><td><cc1:CtlDate ID="dtETADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>Insurance</td><td><cc1:CtlConst ID="ctInsurance" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>QtyCount</td><td><cc1:CtlNumber ID="nmQtyCount" runat="server" /></td></tr>
            <tr><td>PackageNo</td><td><cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></td></tr>
            <tr><td>WeightCount</td><td><cc1:CtlNumber ID="nmWeightCount" runat="server" /></td></tr>
            <tr><td>VolCount</td><td><cc1:CtlNumber ID="nmVolCount" runat="server" /></td></tr>
            <tr><td>LSOPNo</td><td><cc1:CtlMT ID="mtLSOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>SalesNo</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>OPDepNo</td><td><cc1:CtlMT ID="mtOPDepNo" runat="server" MTType="1" /></td></tr>
            <tr><td>HBLPayType</td><td><cc1:CtlConst ID="ctHBLPayType" runat="server" ConstType="9008714" /></td></tr>
            <tr><td>TradeModeType</td><td><cc1:CtlConst ID="ctTradeModeType" runat="server" ConstType="9008711" /></td></tr>
            <tr><td>HMstPayModeType</td><td><cc1:CtlConst ID="ctHMstPayModeType" runat="server" ConstType="9008714" /></td></tr>
            <tr><td>TepNote</td><td><cc1:CtlText ID="txtTepNote" runat="server" /></td></tr>
            <tr><td>RadomFileFlag</td><td><cc1:CtlConst ID="ctRadomFileFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomType</td><td><cc1:CtlConst ID="ctCustomType" runat="server" ConstType="9001708" /></td></tr>
            <tr><td>OverType</td><td><cc1:CtlConst ID="ctOverType" runat="server" ConstType="9008717" /></td></tr>
            <tr><td>SmallNum</td><td><cc1:CtlNumber ID="nmSmallNum" runat="server" /></td></tr>
            <tr><td>FCLFlag</td><td><cc1:CtlConst ID="ctFCLFlag" runat="server" ConstType="9008701" /></td></tr>
            <tr><td>OMSTransModeType</td><td><cc1:CtlConst ID="ctOMSTransModeType" runat="server" ConstType="9008713" /></td></tr>
            <tr><td>AllContainerChar</td><td><cc1:CtlText ID="txtAllContainerChar" runat="server" /></td></tr>
            <tr><td>CustomsNote</td><td><cc1:CtlText ID="txtCustomsNote" runat="server" /></td></tr>
            <tr><td>TrkNote</td><td><cc1:CtlText ID="txtTrkNote" runat="server" /></td></tr>
            <tr><td>WMSNote</td><td><cc1:CtlText ID="txtWMSNote" runat="server" /></td></tr>
            <tr><td>BookingNote</td><td><cc1:CtlText ID="txtBookingNote" runat="server" /></td></tr>
            <tr><td>OPNote</td><td><cc1:CtlText ID="txtOPNote" runat="server" /></td></tr>
            <tr><td>PerSize</td><td><cc1:CtlText ID="txtPerSize" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnCopy" runat="server" value="复制" /></td></tr>
        </table>
    </form>
</body>
</html>
