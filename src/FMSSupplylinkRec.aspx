<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSSupplylinkRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>供应链订单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>POSONO</td><td><cc1:CtlText ID="txtPOSONO" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>CustomerNo</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>CustomNo</td><td><cc1:CtlMT ID="mtCustomNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ContactorNo</td><td><cc1:CtlMT ID="mtContactorNo" runat="server" MTType="1" /></td></tr>
            <tr><td>Contactor</td><td><cc1:CtlText ID="txtContactor" runat="server" /></td></tr>
            <tr><td>Tel</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>FAX</td><td><cc1:CtlText ID="txtFAX" runat="server" /></td></tr>
            <tr><td>Mail</td><td><cc1:CtlText ID="txtMail" runat="server" /></td></tr>
            <tr><td>SupplyNo</td><td><cc1:CtlMT ID="mtSupplyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>Contactor1</td><td><cc1:CtlMT ID="mtContactor1" runat="server" MTType="1" /></td></tr>
            <tr><td>Tel1</td><td><cc1:CtlText ID="txtTel1" runat="server" /></td></tr>
            <tr><td>Fax1</td><td><cc1:CtlText ID="txtFax1" runat="server" /></td></tr>
            <tr><td>Mail1</td><td><cc1:CtlText ID="txtMail1" runat="server" /></td></tr>
            <tr><td>DelivAddress</td><td><cc1:CtlText ID="txtDelivAddress" runat="server" /></td></tr>
            <tr><td>DelivAgentNo</td><td><cc1:CtlMT ID="mtDelivAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>PayDate</td><td><cc1:CtlDate ID="dtPayDate" runat="server" /></td></tr>
            <tr><td>ExpDevDate</td><td><cc1:CtlDate ID="dtExpDevDate" runat="server" /></td></tr>
            <tr><td>ActDevDate</td><td><cc1:CtlDate ID="dtActDevDate" runat="server" /></td></tr>
            <tr><td>ServiceType</td><td><cc1:CtlConst ID="ctServiceType" runat="server" ConstType="9008705" /></td></tr>
            <tr><td>PaymentType</td><td><cc1:CtlConst ID="ctPaymentType" runat="server" ConstType="9008714" /></td></tr>
            <tr><td>GoodsType</td><td><cc1:CtlConst ID="ctGoodsType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>ShpAddress</td><td><cc1:CtlText ID="txtShpAddress" runat="server" /></td></tr>
            <tr><td>CargoType</td><td><cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>SupplyType</td><td><cc1:CtlConst ID="ctSupplyType" runat="server" ConstType="9008705" /></td></tr>
            <tr><td>ContractCode</td><td><cc1:CtlText ID="txtContractCode" runat="server" /></td></tr>
            <tr><td>SalesNo</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>DepNo</td><td><cc1:CtlMT ID="mtDepNo" runat="server" MTType="400" /></td></tr>
            <tr><td>Remarks</td><td><cc1:CtlText ID="txtRemarks" runat="server" /></td></tr>
            <tr><td>TolPakQty</td><td><cc1:CtlNumber ID="nmTolPakQty" runat="server" /></td></tr>
            <tr><td>TolWeight</td><td><cc1:CtlNumber ID="nmTolWeight" runat="server" /></td></tr>
            <tr><td>TolGoodsQty</td><td><cc1:CtlNumber ID="nmTolGoodsQty" runat="server" /></td></tr>
            <tr><td>TolAmount</td><td><cc1:CtlNumber ID="nmTolAmount" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput&&!SysChkFormInput())return false" /> <input type="button" id="BtnLoadOMS" runat="server" value="生成物流订单" /></td></tr>
        </table>
    </form>
</body>
</html>
