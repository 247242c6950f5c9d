<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInPreMainRecNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>预入库单</title>
    <script type="text/javascript">
        function WMSCell(r, c) { return c < 0 ? null : document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function WMSCellNum(r, c) { var o = WMSCell(r, c); var v = o ? parseFloat(o.value) : NaN; return isNaN(v) ? 0 : v; }
        function WMSCellSet(r, c, v) { var o = WMSCell(r, c); if (o) o.value = Math.round(v * 10000) / 10000; }
        // the row of the edited cell: pieces = packages x pieces a package; volume = length x width x
        // height; amount, total weight and total volume go with the pieces (a column the grid lacks is -1)
        function OnGridTotalQty(o, lLen, lWid, lHei, lPkg, lVol, lPri, lAmount, lWt, lTolWt, lTolVol, lPerPkg, lQty) {
            var r = parseInt(o.name.replace(/^.*\$/, ''), 10);
            if (WMSCellNum(r, lPkg) > 0 && WMSCellNum(r, lPerPkg) > 0) WMSCellSet(r, lQty, WMSCellNum(r, lPkg) * WMSCellNum(r, lPerPkg));
            if (WMSCellNum(r, lLen) > 0 && WMSCellNum(r, lWid) > 0 && WMSCellNum(r, lHei) > 0) WMSCellSet(r, lVol, WMSCellNum(r, lLen) * WMSCellNum(r, lWid) * WMSCellNum(r, lHei));
            WMSCellSet(r, lAmount, WMSCellNum(r, lPri) * WMSCellNum(r, lQty));
            WMSCellSet(r, lTolWt, WMSCellNum(r, lWt) * WMSCellNum(r, lQty));
            WMSCellSet(r, lTolVol, WMSCellNum(r, lVol) * WMSCellNum(r, lQty));
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <div>InPreMainFlowNo: <cc1:CtlText ID="txtInPreMainFlowNo" runat="server" /></div>
        <div>InPreMainCode: <cc1:CtlText ID="txtInPreMainCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>InPreMainOrder: <cc1:CtlText ID="txtInPreMainOrder" runat="server" /></div>
        <div>InPreBarCode: <cc1:CtlText ID="txtInPreBarCode" runat="server" /></div>
        <div>InvoiceCode: <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div>InFeeGrpNo: <cc1:CtlMT ID="mtInFeeGrpNo" runat="server" MTType="700" /></div>
        <div>InPreCustomerNo: <cc1:CtlMT ID="mtInPreCustomerNo" runat="server" MTType="7" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>InPreMainType: <cc1:CtlConst ID="ctInPreMainType" runat="server" ConstType="9001400" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="9520" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <div>CustomerFax: <cc1:CtlText ID="txtCustomerFax" runat="server" /></div>
        <div>CustomerEmail: <cc1:CtlText ID="txtCustomerEmail" runat="server" /></div>
        <div>PreVenderNo: <cc1:CtlMT ID="mtPreVenderNo" runat="server" MTType="7" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>PreVenderName: <cc1:CtlText ID="txtPreVenderName" runat="server" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>VenderContactor: <cc1:CtlMT ID="mtVenderContactor" runat="server" MTType="9520" /></div>
        <div>VenderContactorName: <cc1:CtlText ID="txtVenderContactorName" runat="server" /></div>
        <div>VenderTel: <cc1:CtlText ID="txtVenderTel" runat="server" /></div>
        <div>VenderFax: <cc1:CtlText ID="txtVenderFax" runat="server" /></div>
        <div>VenderEmail: <cc1:CtlText ID="txtVenderEmail" runat="server" /></div>
        <div>BuyAgentNo: <cc1:CtlMT ID="mtBuyAgentNo" runat="server" MTType="7" /></div>
        <div>InPreContractCode: <cc1:CtlText ID="txtInPreContractCode" runat="server" /></div>
        <div>OrderInDate: <cc1:CtlDate ID="dtOrderInDate" runat="server" /></div>
        <div>InPreMainDriveName: <cc1:CtlText ID="txtInPreMainDriveName" runat="server" /></div>
        <div>InPreMainDriveTel: <cc1:CtlText ID="txtInPreMainDriveTel" runat="server" /></div>
        <div>BuyAgentName: <cc1:CtlText ID="txtBuyAgentName" runat="server" /></div>
        <div>TruckCompanyName: <cc1:CtlText ID="txtTruckCompanyName" runat="server" /></div>
        <div>BuyAgentContactor: <cc1:CtlMT ID="mtBuyAgentContactor" runat="server" MTType="9520" /></div>
        <div>BuyAgentContactorName: <cc1:CtlText ID="txtBuyAgentContactorName" runat="server" /></div>
        <div>BuyAgentTel: <cc1:CtlText ID="txtBuyAgentTel" runat="server" /></div>
        <div>BuyAgentFax: <cc1:CtlText ID="txtBuyAgentFax" runat="server" /></div>
        <div>BuyAgentEmail: <cc1:CtlText ID="txtBuyAgentEmail" runat="server" /></div>
        <div>InPreMainNote: <cc1:CtlText ID="txtInPreMainNote" runat="server" /></div>
        <div>InPreMainQty: <cc1:CtlNumber ID="nmInPreMainQty" runat="server" /></div>
        <div>InPreMainPkgQty: <cc1:CtlNumber ID="nmInPreMainPkgQty" runat="server" /></div>
        <div>InPreMainWT: <cc1:CtlNumber ID="nmInPreMainWT" runat="server" /></div>
        <div>InPreMainVol: <cc1:CtlNumber ID="nmInPreMainVol" runat="server" /></div>
        <div>InPreMainCarNum: <cc1:CtlText ID="txtInPreMainCarNum" runat="server" /></div>
        <div>InPreMainFeeWT: <cc1:CtlNumber ID="txtInPreMainFeeWT" runat="server" /></div>
        <div>InFeePayType: <cc1:CtlConst ID="ctInFeePayType" runat="server" ConstType="9002405" /></div>
        <div>InPreMainCarType: <cc1:CtlConst ID="ctInPreMainCarType" runat="server" ConstType="9000502" /></div>
        <div>InCostGrpNo: <cc1:CtlMT ID="mtInCostGrpNo" runat="server" MTType="700" /></div>
        <div>InPreMainPalletCount: <cc1:CtlNumber ID="nmInPreMainPalletCount" runat="server" /></div>
        <div>InPreMainPOCode: <cc1:CtlText ID="txtInPreMainPOCode" runat="server" /></div>
        <cc1:CtlEditGrid ID="CtlGridEdit1" runat="server" FormIndex="16105" NewRowCount="0" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
