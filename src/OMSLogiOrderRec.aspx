<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OMSLogiOrderRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>物流订单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>CustomValidator2</td><td><asp:CustomValidator ID="CustomValidator2" runat="server" /></td></tr>
            <tr><td>WWLNO</td><td><cc1:CtlText ID="txtWWLNO" runat="server" /></td></tr>
            <tr><td>PONO</td><td><cc1:CtlText ID="txtPONO" runat="server" /></td></tr>
            <tr><td>ShipmentNO</td><td><cc1:CtlText ID="txtShipmentNO" runat="server" /></td></tr>
            <tr><td>CheckdtRecBillDate</td><td><input type="checkbox" id="CheckdtRecBillDate" runat="server" /></td></tr>
            <tr><td>RecBillDate</td><td><cc1:CtlDate ID="dtRecBillDate" runat="server" /></td></tr>
            <tr><td>PLTCustomerNo</td><td><cc1:CtlMT ID="mtPLTCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>PLTForwarderNo</td><td><cc1:CtlMT ID="mtPLTForwarderNo" runat="server" MTType="7" /></td></tr>
            <tr><td>PLTWareHouseNo</td><td><cc1:CtlMT ID="mtPLTWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>PLTCustomNo</td><td><cc1:CtlMT ID="mtPLTCustomNo" runat="server" MTType="7" /></td></tr>
            <tr><td>PLTTruckNo</td><td><cc1:CtlMT ID="mtPLTTruckNo" runat="server" MTType="7" /></td></tr>
            <tr><td>CtlDateETD</td><td><cc1:CtlDate ID="CtlDateETD" runat="server" ShowTime="true" /></td></tr>
            <tr><td>CtlDateETA</td><td><cc1:CtlDate ID="CtlDateETA" runat="server" ShowTime="true" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>BLType</td><td><cc1:CtlConst ID="ctBLType" runat="server" ConstType="9008718" /></td></tr>
            <tr><td>ShipmentModelType</td><td><cc1:CtlConst ID="ctShipmentModelType" runat="server" ConstType="9008713" /></td></tr>
            <tr><td>CarrierNO</td><td><cc1:CtlMT ID="MTCarrierNO" runat="server" MTType="1503" /></td></tr>
            <tr><td>Carrier</td><td><cc1:CtlMT ID="mtCarrier" runat="server" MTType="1503" /></td></tr>
            <tr><td>CarrierNumber</td><td><cc1:CtlText ID="txtCarrierNumber" runat="server" /></td></tr>
            <tr><td>RGType</td><td><cc1:CtlConst ID="ctRGType" runat="server" ConstType="9008720" /></td></tr>
            <tr><td>POL</td><td><cc1:CtlMT ID="mtPOL" runat="server" MTType="1702" /></td></tr>
            <tr><td>POD</td><td><cc1:CtlMT ID="mtPOD" runat="server" MTType="1702" /></td></tr>
            <tr><td>RETD</td><td><cc1:CtlDate ID="dtRETD" runat="server" ShowTime="true" /></td></tr>
            <tr><td>RETA</td><td><cc1:CtlDate ID="dtRETA" runat="server" ShowTime="true" /></td></tr>
            <tr><td>POLName</td><td><cc1:CtlText ID="txtPOLName" runat="server" /></td></tr>
            <tr><td>PODName</td><td><cc1:CtlText ID="txtPODName" runat="server" /></td></tr>
            <tr><td>IncotermType</td><td><cc1:CtlConst ID="ctIncotermType" runat="server" ConstType="9008719" /></td></tr>
            <tr><td>CusSpType</td><td><cc1:CtlConst ID="ctCusSpType" runat="server" ConstType="9008721" /></td></tr>
            <tr><td>ComodityType</td><td><cc1:CtlConst ID="ctComodityType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>DGClassfication</td><td><cc1:CtlText ID="txtDGClassfication" runat="server" /></td></tr>
            <tr><td>UNCode</td><td><cc1:CtlText ID="txtUNCode" runat="server" /></td></tr>
            <tr><td>CheckdtCOONO</td><td><input type="checkbox" id="CheckdtCOONO" runat="server" /></td></tr>
            <tr><td>COONO</td><td><cc1:CtlDate ID="dtCOONO" runat="server" /></td></tr>
            <tr><td>GW</td><td><cc1:CtlNumber ID="nmGW" runat="server" /></td></tr>
            <tr><td>NW</td><td><cc1:CtlNumber ID="nmNW" runat="server" /></td></tr>
            <tr><td>Volume</td><td><cc1:CtlNumber ID="nmVolume" runat="server" /></td></tr>
            <tr><td>CargoReadyDate</td><td><cc1:CtlDate ID="dtCargoReadyDate" runat="server" /></td></tr>
            <tr><td>ContainerType</td><td><cc1:CtlText ID="txtContainerType" runat="server" /></td></tr>
            <tr><td>TempConNote</td><td><cc1:CtlText ID="txtTempConNote" runat="server" /></td></tr>
            <tr><td>ReceiveBKGDate</td><td><cc1:CtlDate ID="dtReceiveBKGDate" runat="server" /></td></tr>
            <tr><td>CheckdtInPutData</td><td><input type="checkbox" id="CheckdtInPutData" runat="server" /></td></tr>
            <tr><td>InPutData</td><td><cc1:CtlDate ID="dtInPutData" runat="server" /></td></tr>
            <tr><td>FATName</td><td><cc1:CtlText ID="txtFATName" runat="server" /></td></tr>
            <tr><td>FATDutyCode</td><td><cc1:CtlText ID="txtFATDutyCode" runat="server" /></td></tr>
            <tr><td>OriCountryName</td><td><cc1:CtlText ID="txtOriCountryName" runat="server" /></td></tr>
            <tr><td>OutCountryName</td><td><cc1:CtlText ID="txtOutCountryName" runat="server" /></td></tr>
            <tr><td>SalesNo</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPNo</td><td><cc1:CtlMT ID="mtOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ShipmentType</td><td><cc1:CtlCheckList ID="chkShipmentType" runat="server" ConstType="9008724" /></td></tr>
            <tr><td>ShprNo</td><td><cc1:CtlText ID="txtShprNo" runat="server" /></td></tr>
            <tr><td>ZCReMark</td><td><cc1:CtlText ID="txtZCReMark" runat="server" /></td></tr>
            <tr><td>ConsiGneeNo</td><td><cc1:CtlText ID="txtConsiGneeNo" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
