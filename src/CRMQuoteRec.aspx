<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMQuoteRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>报价单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>报价单编号</td><td><cc1:CtlText ID="txtQuotedPriceCode" runat="server" /></td></tr>
            <tr><td>报价单主题</td><td><cc1:CtlText ID="txtQuotedPriceTitle" runat="server" /></td></tr>
            <tr><td>CRMAgreementNo</td><td><cc1:CtlMT ID="mtCRMAgreementNo" runat="server" /></td></tr>
            <tr><td>QuotedPriceStatus</td><td><cc1:CtlConst ID="ctQuotedPriceStatus" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtCRMProObjectNo" runat="server" MTType="901" /></td></tr>
            <tr><td>SalesContactsNo</td><td><cc1:CtlMT ID="mtSalesContactsNo" runat="server" MTType="1" /></td></tr>
            <tr><td>CompanyNo</td><td><cc1:CtlMT ID="mtCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>CRMContactNo</td><td><cc1:CtlMT ID="mtCRMContactNo" runat="server" MTType="802" /></td></tr>
            <tr><td>Position</td><td><cc1:CtlText ID="txtPosition" runat="server" /></td></tr>
            <tr><td>QuotedPriceDate</td><td><cc1:CtlDate ID="dtQuotedPriceDate" runat="server" /></td></tr>
            <tr><td>ValidityDate</td><td><cc1:CtlDate ID="dtValidityDate" runat="server" /></td></tr>
            <tr><td>ApprovalPersonNo</td><td><cc1:CtlMT ID="mtApprovalPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>AuditContent</td><td><cc1:CtlText ID="txtAuditContent" runat="server" /></td></tr>
            <tr><td>VATTaz</td><td><cc1:CtlNumber ID="nmVATTaz" runat="server" /></td></tr>
            <tr><td>QuotationType</td><td><cc1:CtlConst ID="ctQuotationType" runat="server" /></td></tr>
            <tr><td>PortNo</td><td><cc1:CtlMT ID="mtPortNo" runat="server" /></td></tr>
            <tr><td>SiteNo</td><td><cc1:CtlMT ID="mtSiteNo" runat="server" /></td></tr>
            <tr><td>Consignee</td><td><cc1:CtlMT ID="mtConsignee" runat="server" /></td></tr>
            <tr><td>QuotedPriceContent</td><td><cc1:CtlText ID="txtQuotedPriceContent" runat="server" /></td></tr>
            <tr><td>QuotationNote</td><td><cc1:CtlText ID="txtQuotationNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
