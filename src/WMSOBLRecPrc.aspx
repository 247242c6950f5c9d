<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOBLRecPrc" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>加工单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>OrderBillCode: <cc1:CtlText ID="txtOrderBillCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>ShippingDate: <cc1:CtlDate ID="dtShippingDate" runat="server" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>StatusOrderBillType: <cc1:CtlConst ID="ctStatusOrderBillType" runat="server" ConstType="9002509" /></div>
        <div>OBLInnerType: <cc1:CtlConst ID="ctOBLInnerType" runat="server" ConstType="9002508" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>StockCompanyNo: <cc1:CtlMT ID="mtStockCompanyNo" runat="server" MTType="503" /></div>
        <div>ContactorNo: <cc1:CtlMT ID="mtContactorNo" runat="server" MTType="9520" /></div>
        <div>Tel: <cc1:CtlText ID="txtTel" runat="server" /></div>
        <div>Fax: <cc1:CtlText ID="txtFax" runat="server" /></div>
        <div>SalesNo: <cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></div>
        <div>QuantityCount: <cc1:CtlNumber ID="nmQuantityCount" runat="server" /></div>
        <div>WeightCount: <cc1:CtlNumber ID="nmWeightCount" runat="server" /></div>
        <div>VolumnCount: <cc1:CtlNumber ID="nmVolumnCount" runat="server" /></div>
        <div>OpNo: <cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></div>
        <div>ShipperNo: <cc1:CtlMT ID="mtShipperNo" runat="server" MTType="7" /></div>
        <div>SectionNo: <cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></div>
        <div>MBLNote: <cc1:CtlText ID="txtMBLNote" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
