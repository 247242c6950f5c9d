<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSWMSInMainIm" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>进口入库</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>InMainFlowNo</td><td><cc1:CtlText ID="txtInMainFlowNo" runat="server" /></td></tr>
            <tr><td>HBillCode</td><td><cc1:CtlText ID="txtHBillCode" runat="server" /></td></tr>
            <tr><td>InItemCode</td><td><cc1:CtlText ID="txtInItemCode" runat="server" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>WareHouseNo</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>FCLLCLFalg</td><td><cc1:CtlConst ID="ctFCLLCLFalg" runat="server" ConstType="9008701" /></td></tr>
            <tr><td>InMainType</td><td><cc1:CtlConst ID="ctInMainType" runat="server" ConstType="9008706" /></td></tr>
            <tr><td>ManifestDate</td><td><cc1:CtlDate ID="dtManifestDate" runat="server" /></td></tr>
            <tr><td>InItemQty</td><td><cc1:CtlNumber ID="nmInItemQty" runat="server" /></td></tr>
            <tr><td>InItemWT</td><td><cc1:CtlNumber ID="nmInItemWT" runat="server" /></td></tr>
            <tr><td>InItemVol</td><td><cc1:CtlNumber ID="nmInItemVol" runat="server" /></td></tr>
            <tr><td>LocationNo</td><td><cc1:CtlText ID="txtLocationNo" runat="server" /></td></tr>
            <tr><td>PreQty</td><td><cc1:CtlNumber ID="nmPreQty" runat="server" /></td></tr>
            <tr><td>PreWT</td><td><cc1:CtlNumber ID="nmPreWT" runat="server" /></td></tr>
            <tr><td>PreVol</td><td><cc1:CtlNumber ID="nmPreVol" runat="server" /></td></tr>
            <tr><td>InOutFlag</td><td><cc1:CtlConst ID="ctInOutFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>InMainDate</td><td><cc1:CtlDate ID="dtInMainDate" runat="server" /></td></tr>
            <tr><td>TotalQty</td><td><cc1:CtlNumber ID="nmTotalQty" runat="server" /></td></tr>
            <tr><td>TotalWt</td><td><cc1:CtlNumber ID="nmTotalWt" runat="server" /></td></tr>
            <tr><td>TotalVol</td><td><cc1:CtlNumber ID="nmTotalVol" runat="server" /></td></tr>
            <tr><td>PackageNo</td><td><cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></td></tr>
            <tr><td>BadQtyCount</td><td><cc1:CtlNumber ID="nmBadQtyCount" runat="server" /></td></tr>
            <tr><td>ATADate</td><td><cc1:CtlDate ID="dtATADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>Mark</td><td><cc1:CtlText ID="txtMark" runat="server" /></td></tr>
            <tr><td>InMainNote</td><td><cc1:CtlText ID="txtInMainNote" runat="server" /></td></tr>
            <tr><td>WearHouseSize</td><td><cc1:CtlText ID="txtWearHouseSize" runat="server" /></td></tr>
            <tr><td>PackageNote</td><td><cc1:CtlText ID="txtPackageNote" runat="server" /></td></tr>
            <tr><td>BadQtyNote</td><td><cc1:CtlText ID="txtBadQtyNote" runat="server" /></td></tr>
            <tr><td>WHDescNote</td><td><cc1:CtlText ID="txtWHDescNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput&&!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
