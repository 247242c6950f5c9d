<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSAnalysisHisInItem" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>入库明细进出存</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>DateFrom: <cc1:CtlDate ID="dtDateFrom" runat="server" /></div>
        <div>DateTo: <cc1:CtlDate ID="dtDateTo" runat="server" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>ItemCargoNo: <cc1:CtlMT ID="mtItemCargoNo" runat="server" MTType="651" /></div>
        <div>ItemStyleNo: <cc1:CtlText ID="txtItemStyleNo" runat="server" /></div>
        <div>ItemCodeNo: <cc1:CtlText ID="txtItemCodeNo" runat="server" /></div>
        <div>InItemMatch1No: <cc1:CtlText ID="txtInItemMatch1No" runat="server" /></div>
        <div>InItemMatch2No: <cc1:CtlText ID="txtInItemMatch2No" runat="server" /></div>
        <div>InItemMatch7No: <cc1:CtlText ID="txtInItemMatch7No" runat="server" /></div>
        <div>MaterialNameC: <cc1:CtlText ID="txtMaterialNameC" runat="server" /></div>
        <input type="submit" id="BtnQuery" value="查询" />
        <cc1:CtlListViewGrid ID="CtlListviewGrid1" runat="server" />
    </form>
</body>
</html>
