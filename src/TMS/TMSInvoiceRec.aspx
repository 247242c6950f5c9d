<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSInvoiceRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>运输发票</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>批次号</td><td><cc1:CtlText ID="txtInvoiceCode" runat="server" /></td><td>发票类型</td><td><cc1:CtlConst ID="ctInvoiceType" runat="server" ConstType="9008605" /></td></tr>
            <tr><td>发票状态</td><td><cc1:CtlConst ID="ctStatusInvoiceType" runat="server" ConstType="9008604" /></td><td>发票号</td><td><cc1:CtlText ID="txtAccountCode" runat="server" /></td></tr>
            <tr><td>开票对象</td><td><cc1:CtlMT ID="mtAccountObjectNo" runat="server" MTType="7" /></td><td>抬头</td><td><cc1:CtlText ID="txtObjectName" runat="server" /></td></tr>
            <tr><td>开票日期</td><td><cc1:CtlDate ID="dtInvoiceDate" runat="server" /></td><td>收付</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td><td>金额</td><td><cc1:CtlNumber ID="nmTotalFeeAmount" runat="server" /></td></tr>
            <tr><td>税率</td><td><cc1:CtlConst ID="ctTaxRate" runat="server" ConstType="9096002" /></td><td>已核销</td><td><cc1:CtlNumber ID="nmOverFeeAmount" runat="server" /></td></tr>
            <tr><td>税号</td><td><cc1:CtlText ID="txtTaxCode" runat="server" /></td><td>地址电话</td><td><cc1:CtlText ID="txtEMail3" runat="server" /></td></tr>
            <tr><td>开户行</td><td><cc1:CtlText ID="txtRMBBankName" runat="server" /></td><td>银行账号</td><td><cc1:CtlText ID="txtRMBBankCode" runat="server" /></td></tr>
            <tr><td>归属分公司</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>销售</td><td><cc1:CtlText ID="txtInvoSales" runat="server" /></td><td>对账单号</td><td><cc1:CtlText ID="txtChkNoteFlowCode" runat="server" /></td></tr>
            <tr><td>提单号</td><td><cc1:CtlText ID="txtDRCode" runat="server" /></td><td>JOB号</td><td><cc1:CtlText ID="txtJOBNO" runat="server" /></td></tr>
            <tr><td>船名</td><td><cc1:CtlText ID="txtVessleName" runat="server" /></td><td>航次</td><td><cc1:CtlText ID="txtVoyage" runat="server" /></td></tr>
            <tr><td>开航日</td><td><cc1:CtlDate ID="dtVoyageDate" runat="server" /></td><td>装货港</td><td><cc1:CtlText ID="txtLoadingPortName" runat="server" /></td></tr>
            <tr><td>目的港</td><td><cc1:CtlText ID="txtDeliveryPortName" runat="server" /></td><td>备注</td><td><cc1:CtlText ID="txtInvoiceNote" runat="server" Rows="3" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLTPersonNo" runat="server" MTType="1" /></td><td>修改日期</td><td><cc1:CtlDate ID="dtLTDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
