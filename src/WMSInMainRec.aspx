<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>入库单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>InMainFlowNo: <cc1:CtlText ID="txtInMainFlowNo" runat="server" /></div>
        <div>InMainCode: <cc1:CtlText ID="txtInMainCode" runat="server" /></div>
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <div>TransportCode: <cc1:CtlText ID="txtTransportCode" runat="server" /></div>
        <div>InMainOrder: <cc1:CtlText ID="txtInMainOrder" runat="server" /></div>
        <div>InBarCode: <cc1:CtlText ID="txtInBarCode" runat="server" /></div>
        <div>InvoiceCode: <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div>InFeeGrpNo: <cc1:CtlMT ID="mtInFeeGrpNo" runat="server" MTType="700" /></div>
        <div>InCustomerNo: <cc1:CtlMT ID="mtInCustomerNo" runat="server" MTType="7" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>InMainType: <cc1:CtlConst ID="ctInMainType" runat="server" ConstType="9001400" /></div>
        <div>CustomerContactor: <cc1:CtlMT ID="mtCustomerContactor" runat="server" MTType="9520" /></div>
        <div>CustomerTel: <cc1:CtlText ID="txtCustomerTel" runat="server" /></div>
        <div>CustomerFax: <cc1:CtlText ID="txtCustomerFax" runat="server" /></div>
        <div>CustomerEmail: <cc1:CtlText ID="txtCustomerEmail" runat="server" /></div>
        <div>VenderNo: <cc1:CtlMT ID="mtVenderNo" runat="server" MTType="7" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>VenderName: <cc1:CtlText ID="txtVenderName" runat="server" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>VenderContactorName: <cc1:CtlText ID="txtVenderContactorName" runat="server" /></div>
        <div>VenderTel: <cc1:CtlText ID="txtVenderTel" runat="server" /></div>
        <div>VenderFax: <cc1:CtlText ID="txtVenderFax" runat="server" /></div>
        <div>VenderEmail: <cc1:CtlText ID="txtVenderEmail" runat="server" /></div>
        <div>BuyAgentNo: <cc1:CtlMT ID="mtBuyAgentNo" runat="server" MTType="7" /></div>
        <div>InPersonNo: <cc1:CtlMT ID="mtInPersonNo" runat="server" MTType="1" /></div>
        <div>InMainDate: <cc1:CtlDate ID="dtInMainDate" runat="server" /></div>
        <div>BuyAgentName: <cc1:CtlText ID="txtBuyAgentName" runat="server" /></div>
        <div>TruckCompanyName: <cc1:CtlText ID="txtTruckCompanyName" runat="server" /></div>
        <div>BuyAgentContactorName: <cc1:CtlText ID="txtBuyAgentContactorName" runat="server" /></div>
        <div>BuyAgentTel: <cc1:CtlText ID="txtBuyAgentTel" runat="server" /></div>
        <div>BuyAgentFax: <cc1:CtlText ID="txtBuyAgentFax" runat="server" /></div>
        <div>BuyAgentEmail: <cc1:CtlText ID="txtBuyAgentEmail" runat="server" /></div>
        <div>InMainCarNum: <cc1:CtlText ID="txtInMainCarNum" runat="server" /></div>
        <div>InMainCarType: <cc1:CtlConst ID="ctInMainCarType" runat="server" ConstType="9000502" /></div>
        <div>InMainDriverName: <cc1:CtlText ID="txtInMainDriverName" runat="server" /></div>
        <div>InMainDriverTel: <cc1:CtlText ID="txtInMainDriverTel" runat="server" /></div>
        <div>InMainNote: <cc1:CtlText ID="txtInMainNote" runat="server" /></div>
        <div>InMainPkgQty: <cc1:CtlNumber ID="nmInMainPkgQty" runat="server" /></div>
        <div>InMainPalletCount: <cc1:CtlNumber ID="nmInMainPalletCount" runat="server" /></div>
        <div>InMainQty: <cc1:CtlNumber ID="nmInMainQty" runat="server" /></div>
        <div>InMainVol: <cc1:CtlNumber ID="nmInMainVol" runat="server" /></div>
        <div>InMainWT: <cc1:CtlNumber ID="nmInMainWT" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <div>WMSInnerType: <cc1:CtlConst ID="ctWMSInnerType" runat="server" ConstType="9002504" /></div>
        <div>InFeePayType: <cc1:CtlConst ID="ctInFeePayType" runat="server" ConstType="9002405" /></div>
        <div>VenderContactor: <cc1:CtlMT ID="mtVenderContactor" runat="server" MTType="9520" /></div>
        <div>InMainTime: <cc1:CtlText ID="txtInMainTime" runat="server" /></div>
        <div>InMainPOCode: <cc1:CtlText ID="txtInMainPOCode" runat="server" /></div>
        <div>BuyAgentContactor: <cc1:CtlMT ID="mtBuyAgentContactor" runat="server" MTType="9520" /></div>
        <div>InMainOutQty: <cc1:CtlNumber ID="nmInMainOutQty" runat="server" /></div>
        <div>CommitPersonNo: <cc1:CtlMT ID="mtCommitPersonNo" runat="server" MTType="1" /></div>
        <div>ConfirmFlag: <cc1:CtlConst ID="ctConfirmFlag" runat="server" ConstType="9002404" /></div>
        <div>ConfirmDate: <cc1:CtlDate ID="dtConfirmDate" runat="server" /></div>
        <div>ConfirmPersonNo: <cc1:CtlMT ID="mtConfirmPersonNo" runat="server" MTType="1" /></div>
        <div>InMainStatus: <cc1:CtlConst ID="ctInMainStatus" runat="server" ConstType="9002500" /></div>
        <div>CommitFlag: <cc1:CtlConst ID="ctCommitFlag" runat="server" ConstType="9002502" /></div>
        <div>CommitDate: <cc1:CtlDate ID="dtCommitDate" runat="server" /></div>
        <div>OBLCode: <cc1:CtlText ID="txtOBLCode" runat="server" /></div>
        <div>InContractCode: <cc1:CtlText ID="txtInContractCode" runat="server" /></div>
        <div>StatusDate: <cc1:CtlDate ID="dtStatusDate" runat="server" /></div>
        <div>StatusPersonNo: <cc1:CtlMT ID="mtStatusPersonNo" runat="server" MTType="1" /></div>
        <div>InMainFeeWT: <cc1:CtlNumber ID="nmInMainFeeWT" runat="server" /></div>
        <div>FeeStartDate: <cc1:CtlDate ID="dtFeeStartDate" runat="server" /></div>
        <div>InCostGrpNo: <cc1:CtlMT ID="mtInCostGrpNo" runat="server" MTType="700" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
