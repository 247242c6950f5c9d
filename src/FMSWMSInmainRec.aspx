<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSWMSInmainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>入库</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>InMainFlowNo</td><td><cc1:CtlText ID="txtInMainFlowNo" runat="server" /></td></tr>
            <tr><td>OBLCode</td><td><cc1:CtlText ID="txtOBLCode" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>WareHouseNo</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>FCLLCLFalg</td><td><cc1:CtlConst ID="ctFCLLCLFalg" runat="server" ConstType="9008701" /></td></tr>
            <tr><td>InMainType</td><td><cc1:CtlConst ID="ctInMainType" runat="server" ConstType="9008706" /></td></tr>
            <tr><td>ManifestDate</td><td><cc1:CtlDate ID="dtManifestDate" runat="server" /></td></tr>
            <tr><td>InMainDate</td><td><cc1:CtlDate ID="dtInMainDate" runat="server" /></td></tr>
            <tr><td>TotalQty</td><td><cc1:CtlNumber ID="nmTotalQty" runat="server" /></td></tr>
            <tr><td>TotalWt</td><td><cc1:CtlNumber ID="nmTotalWt" runat="server" /></td></tr>
            <tr><td>TotalVol</td><td><cc1:CtlNumber ID="nmTotalVol" runat="server" /></td></tr>
            <tr><td>Mark</td><td><cc1:CtlText ID="txtMark" runat="server" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>ATADate</td><td><cc1:CtlDate ID="dtATADate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>SuckerDate</td><td><cc1:CtlDate ID="dtSuckerDate" runat="server" /></td></tr>
            <tr><td>InMainNote</td><td><cc1:CtlText ID="txtInMainNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlEditGrid ID="CtlGridEdit1" runat="server" FormIndex="8703" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSel" runat="server" value="选择主单" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput&&!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
