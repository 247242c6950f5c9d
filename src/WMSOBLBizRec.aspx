<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOBLBizRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>仓库业务单</title>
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
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>SectionNo: <cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></div>
        <div>StockCompanyNo: <cc1:CtlMT ID="mtStockCompanyNo" runat="server" MTType="503" /></div>
        <div>OpNo: <cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></div>
        <div>SalesNo: <cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>ShippingDate: <cc1:CtlDate ID="dtShippingDate" runat="server" /></div>
        <div>MBLDeliveryType: <cc1:CtlConst ID="ctMBLDeliveryType" runat="server" ConstType="9002510" /></div>
        <div>ContactorNo: <cc1:CtlMT ID="mtContactorNo" runat="server" MTType="9520" /></div>
        <div>Tel: <cc1:CtlText ID="txtTel" runat="server" /></div>
        <div>Fax: <cc1:CtlText ID="txtFax" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>QuantityCount: <cc1:CtlNumber ID="nmQuantityCount" runat="server" /></div>
        <div>WeightCount: <cc1:CtlNumber ID="nmWeightCount" runat="server" /></div>
        <div>VolumnCount: <cc1:CtlNumber ID="nmVolumnCount" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>ClassNo: <cc1:CtlText ID="txtClassNo" runat="server" /></div>
        <div>OP1No: <cc1:CtlMT ID="mtOP1No" runat="server" MTType="1" /></div>
        <div>OP3No: <cc1:CtlMT ID="mtOP3No" runat="server" MTType="1" /></div>
        <div>OP2No: <cc1:CtlText ID="txtOP2No" runat="server" /></div>
        <div>OP4No: <cc1:CtlText ID="txtOP4No" runat="server" /></div>
        <div>OP5No: <cc1:CtlText ID="txtOP5No" runat="server" /></div>
        <div>SubOrderBillCode: <cc1:CtlText ID="txtSubOrderBillCode" runat="server" /></div>
        <div>CargoNameC: <cc1:CtlText ID="txtCargoNameC" runat="server" /></div>
        <div>CarrierNo: <cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="7" /></div>
        <div>VessleNo: <cc1:CtlMT ID="mtVessleNo" runat="server" /></div>
        <div>VessleName: <cc1:CtlText ID="txtVessleName" runat="server" /></div>
        <div>Voyage: <cc1:CtlText ID="txtVoyage" runat="server" /></div>
        <div>PortRegionNo: <cc1:CtlMT ID="mtPortRegionNo" runat="server" MTType="1702" /></div>
        <div>LoadingPortNo: <cc1:CtlMT ID="mtLoadingPortNo" runat="server" MTType="1702" /></div>
        <div>DisChargePortName: <cc1:CtlText ID="txtDisChargePortName" runat="server" /></div>
        <div>DisChargePortNo: <cc1:CtlMT ID="mtDisChargePortNo" runat="server" MTType="1702" /></div>
        <div>DeliveryPortNo: <cc1:CtlMT ID="mtDeliveryPortNo" runat="server" MTType="1702" /></div>
        <div>ContainerCount: <cc1:CtlNumber ID="nmContainerCount" runat="server" /></div>
        <div>MBLNote: <cc1:CtlText ID="txtMBLNote" runat="server" /></div>
        <div>MBLClosePersonNo: <cc1:CtlMT ID="mtMBLClosePersonNo" runat="server" MTType="1" /></div>
        <div>BLCode: <cc1:CtlText ID="txtBLCode" runat="server" /></div>
        <div>ReferenceCode: <cc1:CtlText ID="txtReferenceCode" runat="server" /></div>
        <div>MBLCode: <cc1:CtlText ID="txtMBLCode" runat="server" /></div>
        <div>AsignType: <cc1:CtlConst ID="ctAsignType" runat="server" ConstType="9002513" /></div>
        <div>StockCode: <cc1:CtlText ID="txtStockCode" runat="server" /></div>
        <div>USDExchangeRate: <cc1:CtlNumber ID="nmUSDExchangeRate" runat="server" /></div>
        <div>SubCustomerNo: <cc1:CtlMT ID="mtSubCustomerNo" runat="server" MTType="7" /></div>
        <div>Address: <cc1:CtlText ID="txtAddress" runat="server" /></div>
        <div>FeeWeightCount: <cc1:CtlNumber ID="nmFeeWeightCount" runat="server" /></div>
        <div>Package: <cc1:CtlText ID="txtPackage" runat="server" /></div>
        <div>CargoName: <cc1:CtlText ID="txtCargoName" runat="server" /></div>
        <div>Mark: <cc1:CtlText ID="txtMark" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
