<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOBLRecOut" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>出仓单</title>
    <script type="text/javascript">
        function WMSNum(s) { var o = document.getElementById(s); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        // the weight the fee is charged by: the greater of the weight and the volume weight (167 kg a cubic metre)
        function OnCheckFeeWeightCount() { document.getElementById('nmFeeWeightCount').value = Math.round(Math.max(WMSNum('nmWeightCount'), WMSNum('nmVolumnCount') * 167) * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div>OrderBillCode: <cc1:CtlText ID="txtOrderBillCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>ImExType: <cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></div>
        <div>DRCode: <cc1:CtlText ID="txtDRCode" runat="server" /></div>
        <div>StkGetType: <cc1:CtlConst ID="ctStkGetType" runat="server" ConstType="9002505" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>StockCompanyNo: <cc1:CtlMT ID="mtStockCompanyNo" runat="server" MTType="503" /></div>
        <div>ContactorNo: <cc1:CtlMT ID="mtContactorNo" runat="server" MTType="9520" /></div>
        <div>Tel: <cc1:CtlText ID="txtTel" runat="server" /></div>
        <div>Fax: <cc1:CtlText ID="txtFax" runat="server" /></div>
        <div>TranSportType: <cc1:CtlConst ID="ctTranSportType" runat="server" ConstType="9001705" /></div>
        <div>StockDate: <cc1:CtlDate ID="dtStockDate" runat="server" /></div>
        <div>StockCutDate: <cc1:CtlDate ID="dtStockCutDate" runat="server" /></div>
        <div>To1: <cc1:CtlMT ID="mtTo1" runat="server" MTType="700" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>TruckCompanyNo: <cc1:CtlMT ID="mtTruckCompanyNo" runat="server" MTType="7" /></div>
        <div>TruckCompanyEmail: <cc1:CtlText ID="txtTruckCompanyEmail" runat="server" /></div>
        <div>TruckCompanyFax: <cc1:CtlText ID="txtTruckCompanyFax" runat="server" /></div>
        <div>TruckCarType: <cc1:CtlConst ID="ctTruckCarType" runat="server" ConstType="9000502" /></div>
        <div>TruckCode: <cc1:CtlText ID="txtTruckCode" runat="server" /></div>
        <div>TruckDriverName: <cc1:CtlText ID="txtTruckDriverName" runat="server" /></div>
        <div>TruckCompanyTel: <cc1:CtlText ID="txtTruckCompanyTel" runat="server" /></div>
        <div>QuantityCount: <cc1:CtlNumber ID="nmQuantityCount" runat="server" /></div>
        <div>WeightCount: <cc1:CtlNumber ID="nmWeightCount" runat="server" /></div>
        <div>VolumnCount: <cc1:CtlNumber ID="nmVolumnCount" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>SubQtyQuantityCount: <cc1:CtlNumber ID="nmSubQtyQuantityCount" runat="server" /></div>
        <div>SubQtyWeightCount: <cc1:CtlNumber ID="nmSubQtyWeightCount" runat="server" /></div>
        <div>SubQtyVolumnCount: <cc1:CtlNumber ID="nmSubQtyVolumnCount" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>InvoHead: <cc1:CtlText ID="txtInvoHead" runat="server" /></div>
        <div>VessleCode: <cc1:CtlText ID="txtVessleCode" runat="server" /></div>
        <div>FreightPayType: <cc1:CtlConst ID="ctFreightPayType" runat="server" ConstType="9002511" /></div>
        <div>ShipperNo: <cc1:CtlMT ID="mtShipperNo" runat="server" MTType="7" /></div>
        <div>ConsigneeNo: <cc1:CtlMT ID="mtConsigneeNo" runat="server" MTType="7" /></div>
        <div>Shipper: <cc1:CtlText ID="txtShipper" runat="server" /></div>
        <div>Consignee: <cc1:CtlText ID="txtConsignee" runat="server" /></div>
        <div>MBBarCode: <cc1:CtlText ID="txtMBBarCode" runat="server" /></div>
        <div>MBLNote: <cc1:CtlText ID="txtMBLNote" runat="server" /></div>
        <div>PreCarriage: <cc1:CtlText ID="txtPreCarriage" runat="server" /></div>
        <div>VessleName: <cc1:CtlText ID="txtVessleName" runat="server" /></div>
        <div>ShippingDate: <cc1:CtlDate ID="dtShippingDate" runat="server" /></div>
        <div>PortRegionNo: <cc1:CtlMT ID="mtPortRegionNo" runat="server" MTType="1702" /></div>
        <div>AllContainerChar: <cc1:CtlText ID="txtAllContainerChar" runat="server" /></div>
        <div>CustomDestType: <cc1:CtlConst ID="ctCustomDestType" runat="server" ConstType="9001707" /></div>
        <div>OverPortDate: <cc1:CtlDate ID="dtOverPortDate" runat="server" /></div>
        <div>DocGetContactor: <cc1:CtlText ID="txtDocGetContactor" runat="server" /></div>
        <div>NewWtCount: <cc1:CtlNumber ID="nmNewWtCount" runat="server" /></div>
        <div>FeeWeightCount: <cc1:CtlNumber ID="nmFeeWeightCount" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
