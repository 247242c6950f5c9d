<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSBillVoucherRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发票凭证</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>凭证编号</td><td><cc1:CtlText ID="txtVoucherCode" runat="server" /></td><td>凭证日期</td><td><cc1:CtlText ID="dtVoucherDate" runat="server" /></td><td>凭证类型</td><td><cc1:CtlText ID="txtVoucherType" runat="server" /></td></tr>
            <tr><td>公司代码</td><td><cc1:CtlText ID="txtCompanyCode" runat="server" /></td><td>凭证抬头</td><td><cc1:CtlText ID="txtVoucherName" runat="server" /></td><td>过账日期</td><td><cc1:CtlText ID="dtPostingDate" runat="server" /></td></tr>
            <tr><td>过账期间</td><td><cc1:CtlText ID="txtPostingMonth" runat="server" /></td><td>参照</td><td><cc1:CtlText ID="txtReference" runat="server" /></td><td>标识</td><td><cc1:CtlText ID="txtIdentification" runat="server" /></td></tr>
            <tr><td>特别总账</td><td><cc1:CtlText ID="txtSpecialLedger" runat="server" /></td><td>替代统驭科目</td><td><cc1:CtlText ID="txtAlternativeUnifiedSubject" runat="server" /></td><td>开票日期</td><td><cc1:CtlText ID="dtIssueDate" runat="server" /></td></tr>
            <tr><td>到期日</td><td><cc1:CtlText ID="dtDueDate" runat="server" /></td><td>出票人</td><td><cc1:CtlText ID="txtDrawer" runat="server" /></td><td>收款人</td><td><cc1:CtlText ID="txtPayee" runat="server" /></td></tr>
            <tr><td>付款地</td><td><cc1:CtlText ID="txtPayLocation" runat="server" /></td><td>银行所在地</td><td><cc1:CtlText ID="txtBankLocation" runat="server" /></td><td>原因代码</td><td><cc1:CtlText ID="txtReasonCode" runat="server" /></td></tr>
            <tr><td>反记账</td><td><cc1:CtlText ID="txtNegativePosting" runat="server" /></td><td>付款条件</td><td><cc1:CtlText ID="txtPaymentTerms" runat="server" /></td><td>税码</td><td><cc1:CtlText ID="txtTaxCode" runat="server" /></td></tr>
            <tr><td>成本中心</td><td><cc1:CtlText ID="txtCostCenter" runat="server" /></td><td>WBS元素</td><td><cc1:CtlText ID="txtWBSelement" runat="server" /></td><td>利润中心</td><td><cc1:CtlText ID="txtProfitCenter" runat="server" /></td></tr>
            <tr><td>贸易伙伴</td><td><cc1:CtlText ID="txtTradePartnerCode" runat="server" /></td><td>客户代码</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td><td>供应商代码</td><td><cc1:CtlText ID="txtSupplierCode" runat="server" /></td></tr>
            <tr><td>订单项目</td><td><cc1:CtlText ID="txtOrderItem" runat="server" /></td><td>业务范围</td><td><cc1:CtlText ID="txtBusinessScope" runat="server" /></td><td>物料</td><td><cc1:CtlText ID="txtMateial" runat="server" /></td></tr>
            <tr><td>工厂</td><td><cc1:CtlText ID="txtFactory" runat="server" /></td><td>销售区域</td><td><cc1:CtlText ID="txtSalesArea" runat="server" /></td><td>参考码1</td><td><cc1:CtlText ID="txtReferenceCodeOne" runat="server" /></td></tr>
            <tr><td>参考码2</td><td><cc1:CtlText ID="txtReferenceCodeTwo" runat="server" /></td><td>参考码3</td><td><cc1:CtlText ID="txtReferenceCodeThree" runat="server" /></td><td>付款性质</td><td><cc1:CtlText ID="txtPaymentNature" runat="server" /></td></tr>
            <tr><td>辅助核算</td><td><cc1:CtlText ID="txtAssistAccounting" runat="server" /></td><td>政府补助</td><td><cc1:CtlText ID="txtGovernmentSubsidies" runat="server" /></td><td>交易类型</td><td><cc1:CtlText ID="txtTransactionType" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
