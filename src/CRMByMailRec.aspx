<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMByMailRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>邮件订单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>订单编号</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td></tr>
            <tr><td>DRCode</td><td><cc1:CtlText ID="txtDRCode" runat="server" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>FixCarrierNo</td><td><cc1:CtlMT ID="mtFixCarrierNo" runat="server" /></td></tr>
            <tr><td>OrderBillNote</td><td><cc1:CtlText ID="txtOrderBillNote" runat="server" /></td></tr>
            <tr><td>邮件内容</td><td><cc1:CtlText ID="txtMailContent" runat="server" /></td></tr>
            <tr><td>LoadProvinceNo</td><td><cc1:CtlMT ID="CtLoadProvinceNo" runat="server" /></td></tr>
            <tr><td>LoadCityNo</td><td><cc1:CtlMT ID="CtLoadCityNo" runat="server" /></td></tr>
            <tr><td>DestProvinceNo</td><td><cc1:CtlMT ID="CtDestProvinceNo" runat="server" /></td></tr>
            <tr><td>DestCityNo</td><td><cc1:CtlMT ID="CtDestCityNo" runat="server" /></td></tr>
            <tr><td>LoadAreaNo</td><td><cc1:CtlMT ID="CtLoadAreaNo" runat="server" /></td></tr>
            <tr><td>CtlCCapDate</td><td><cc1:CtlDate ID="dtCtlCCapDate" runat="server" /></td></tr>
            <tr><td>DestAreaNo</td><td><cc1:CtlMT ID="CtDestAreaNo" runat="server" /></td></tr>
            <tr><td>FixArriveDate</td><td><cc1:CtlDate ID="dtFixArriveDate" runat="server" /></td></tr>
            <tr><td>ShipperPersonNo</td><td><cc1:CtlMT ID="txtShipperPersonNo" runat="server" /></td></tr>
            <tr><td>ShipperTel</td><td><cc1:CtlText ID="txtShipperTel" runat="server" /></td></tr>
            <tr><td>Contactor</td><td><cc1:CtlMT ID="mtContactor" runat="server" /></td></tr>
            <tr><td>ConsigneePerson</td><td><cc1:CtlMT ID="mtConsigneePerson" runat="server" /></td></tr>
            <tr><td>ConsigneeTel</td><td><cc1:CtlText ID="txtConsigneeTel" runat="server" /></td></tr>
            <tr><td>FinPortNo</td><td><cc1:CtlMT ID="mtFinPortNo" runat="server" /></td></tr>
            <tr><td>DepPortNo</td><td><cc1:CtlMT ID="mtDepPortNo" runat="server" /></td></tr>
            <tr><td>CargoSource</td><td><cc1:CtlMT ID="mtCargoSource" runat="server" /></td></tr>
            <tr><td>Destination</td><td><cc1:CtlMT ID="mtDestination" runat="server" /></td></tr>
            <tr><td>Shipper</td><td><cc1:CtlText ID="txtShipper" runat="server" /></td></tr>
            <tr><td>Consignee</td><td><cc1:CtlText ID="txtConsignee" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
