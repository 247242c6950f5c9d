<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMAgreementRecBC" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>补充协议</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>协议编号</td><td><cc1:CtlText ID="txtCRMAgreementNo" runat="server" /></td></tr>
            <tr><td>协议名称类型</td><td><cc1:CtlConst ID="ctAgreementNameType" runat="server" ConstType="9000800" /></td></tr>
            <tr><td>协议类型</td><td><cc1:CtlConst ID="ctCRMAgreementType" runat="server" ConstType="9000801" /></td></tr>
            <tr><td>我方抬头</td><td><cc1:CtlMT ID="mtAgreementTitle" runat="server" MTType="7" /></td></tr>
            <tr><td>协议名称</td><td><cc1:CtlText ID="txtCRMAgreementName" runat="server" /></td></tr>
            <tr><td>客户合同号</td><td><cc1:CtlText ID="txtCustomerContractNo" runat="server" /></td></tr>
            <tr><td>原协议编号</td><td><cc1:CtlText ID="txtCRMOriginalAgreementNo" runat="server" /></td></tr>
            <tr><td>协议期限起</td><td><cc1:CtlDate ID="dtDeadlineDate" runat="server" /></td></tr>
            <tr><td>协议期限终</td><td><cc1:CtlDate ID="dtDeadlineEndDate" runat="server" /></td></tr>
            <tr><td>延期日期</td><td><cc1:CtlDate ID="dtDelayDate" runat="server" /></td></tr>
            <tr><td>新协议索引</td><td><cc1:CtlText ID="txtAgreementIndexNew" runat="server" /></td></tr>
            <tr><td>协议索引</td><td><cc1:CtlText ID="txtAgreementIndex" runat="server" /></td></tr>
            <tr><td>客户联系人</td><td><cc1:CtlMT ID="mtCustomerPersonNo" runat="server" MTType="802" /></td></tr>
            <tr><td>协议类别</td><td><cc1:CtlConst ID="ctAgreementCategory" runat="server" ConstType="9000806" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtCRMProObjectNo" runat="server" MTType="901" /></td></tr>
            <tr><td>统一社会信用代码</td><td><cc1:CtlText ID="txtUnifiedsocialCode" runat="server" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlText ID="txtContactor" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtMail" runat="server" /></td></tr>
            <tr><td>合同状态</td><td><cc1:CtlConst ID="ctContractStates" runat="server" ConstType="9000805" /></td></tr>
            <tr><td>地址</td><td><cc1:CtlText ID="txtAddress" runat="server" /></td></tr>
            <tr><td>合同模板</td><td><cc1:CtlConst ID="ctCRMContractTemplate" runat="server" ConstType="9000807" /></td></tr>
            <tr><td>付款方式</td><td><cc1:CtlConst ID="ctPaymentMethod" runat="server" ConstType="9000802" /></td></tr>
            <tr><td>税率</td><td><cc1:CtlConst ID="ctRates" runat="server" ConstType="9000803" /></td></tr>
            <tr><td>预计利润</td><td><cc1:CtlText ID="txtAnticipatedProfit" runat="server" /></td></tr>
            <tr><td>销售归属</td><td><cc1:CtlMT ID="mtSalesAffiliatedNo" runat="server" MTType="400" /></td></tr>
            <tr><td>协议范围</td><td><cc1:CtlConst ID="ctAgreementRange" runat="server" ConstType="9000804" /></td></tr>
            <tr><td>公司</td><td><cc1:CtlMT ID="mtCompanyNo" runat="server" MTType="400" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSessionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>业务简介</td><td><cc1:CtlText ID="txtIntroductory" runat="server" /></td></tr>
            <tr><td>特殊要求</td><td><cc1:CtlText ID="txtApecialRequirements" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>最后修改人</td><td><cc1:CtlMT ID="mtLastpersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>最后修改日期</td><td><cc1:CtlDate ID="dtLastDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
