<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMBaseRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>CRM客户</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>客户</td><td><cc1:CtlText ID="txtCRMBaseNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>CRMBaseAltek</td><td><cc1:CtlText ID="txtCRMBaseAltek" runat="server" /></td></tr>
            <tr><td>DiscussStagFlag</td><td><cc1:CtlConst ID="ctDiscussStagFlag" runat="server" /></td></tr>
            <tr><td>客户名称</td><td><cc1:CtlText ID="txtCRMBaseNameC" runat="server" /></td></tr>
            <tr><td>CRMBaseBelongFlag</td><td><cc1:CtlConst ID="ctCRMBaseBelongFlag" runat="server" /></td></tr>
            <tr><td>CRMBaseSourceFlag</td><td><cc1:CtlConst ID="ctCRMBaseSourceFlag" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtCRMBaseNameE" runat="server" /></td></tr>
            <tr><td>CRMBaseLevelFlag</td><td><cc1:CtlConst ID="ctCRMBaseLevelFlag" runat="server" /></td></tr>
            <tr><td>CRMBaseClassFlag</td><td><cc1:CtlCheckList ID="chkCRMBaseClassFlag" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingPersonDate" runat="server" /></td></tr>
            <tr><td>CRMBaseModule</td><td><cc1:CtlCheckList ID="chkCRMBaseModule" runat="server" /></td></tr>
            <tr><td>CRMBaseWebURL</td><td><cc1:CtlText ID="txtCRMBaseWebURL" runat="server" /></td></tr>
            <tr><td>CRMBaseCSFlag</td><td><cc1:CtlConst ID="ctCRMBaseCSFlag" runat="server" /></td></tr>
            <tr><td>CRMBaseType</td><td><cc1:CtlConst ID="ctCRMBaseType" runat="server" /></td></tr>
            <tr><td>EnterpriseScale</td><td><cc1:CtlText ID="txtEnterpriseScale" runat="server" /></td></tr>
            <tr><td>对象类型</td><td><cc1:CtlConst ID="ctObjectType" runat="server" ConstType="9000900" /></td></tr>
            <tr><td>CustomerFocus</td><td><cc1:CtlCheckList ID="chkCustomerFocus" runat="server" /></td></tr>
            <tr><td>UnifiedsocialCode</td><td><cc1:CtlText ID="txtUnifiedsocialCode" runat="server" /></td></tr>
            <tr><td>RegisteredCapital</td><td><cc1:CtlText ID="txtRegisteredCapital" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>SalesAffiliatedNo</td><td><cc1:CtlMT ID="mtSalesAffiliatedNo" runat="server" /></td></tr>
            <tr><td>销售小组</td><td><cc1:CtlMT ID="mtSalesSessionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>销售</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLastPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改日期</td><td><cc1:CtlDate ID="dtLastDate" runat="server" /></td></tr>
            <tr><td>ApprovalFlag</td><td><cc1:CtlConst ID="ctApprovalFlag" runat="server" /></td></tr>
            <tr><td>ApprovalDate</td><td><cc1:CtlDate ID="dtApprovalDate" runat="server" /></td></tr>
            <tr><td>ApprovalPersonNo</td><td><cc1:CtlMT ID="mtApprovalPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ObjectVariable</td><td><cc1:CtlCheckList ID="chkObjectVariable" runat="server" /></td></tr>
            <tr><td>审核状态</td><td><cc1:CtlConst ID="ctReviewFlag" runat="server" ConstType="9000901" /></td></tr>
            <tr><td>ReviewDate</td><td><cc1:CtlDate ID="dtReviewDate" runat="server" /></td></tr>
            <tr><td>ReviewPersonNo</td><td><cc1:CtlMT ID="mtReviewPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>TaxCode</td><td><cc1:CtlText ID="txtTaxCode" runat="server" /></td></tr>
            <tr><td>EMail3</td><td><cc1:CtlText ID="txtEMail3" runat="server" /></td></tr>
            <tr><td>业务对象</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>RMBBankCode</td><td><cc1:CtlText ID="txtRMBBankCode" runat="server" /></td></tr>
            <tr><td>RMBBankName</td><td><cc1:CtlText ID="txtRMBBankName" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>PaymentType</td><td><cc1:CtlConst ID="ctPaymentType" runat="server" /></td></tr>
            <tr><td>CreditPeriod</td><td><cc1:CtlText ID="txtCreditPeriod" runat="server" /></td></tr>
            <tr><td>授信额度</td><td><cc1:CtlNumber ID="nmCreditLimit" runat="server" /></td></tr>
            <tr><td>授信截止日期</td><td><cc1:CtlDate ID="dtCreditDeadline" runat="server" /></td></tr>
            <tr><td>审核意见</td><td><cc1:CtlText ID="txtReviewnote" runat="server" /></td></tr>
            <tr><td>CRMBaseNote</td><td><cc1:CtlText ID="txtCRMBaseNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="Btncheck" runat="server" value="系统校验" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
