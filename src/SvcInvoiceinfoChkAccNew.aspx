<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcInvoiceinfoChkAccNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>对账单开票</title>
    <script type="text/javascript" src="SvcInvoice.js"></script>
    <script type="text/javascript">window.onload = function () { SvcInvoDone(<%= lOK %>); };</script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>发票类型</label> <cc1:CtlConst ID="ctInvoiceType" runat="server" ConstType="9096001" /> <label>发票种类</label> <cc1:CtlConst ID="ctInvoiceSpecies" runat="server" ConstType="9096006" /></div>
        <div><label>币种</label> <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /> <label>美元汇率</label> <cc1:CtlNumber ID="nmUSDExchangeRate" runat="server" /></div>
        <div><label>税率</label> <cc1:CtlConst ID="ctTaxRate" runat="server" ConstType="9096002" /></div>
        <div><label>开票部门</label> <cc1:CtlMT ID="mtKPDepartmentNo" runat="server" MTType="400" /> <label>小组</label> <cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></div>
        <div><label>账号</label> <cc1:CtlText ID="txtAccountCode" runat="server" /> <label>开票日期</label> <cc1:CtlDate ID="dtInvoiceDate" runat="server" /></div>
        <div><label>结算对象</label> <cc1:CtlMT ID="mtAccountObjectNo" runat="server" MTType="7" /></div>
        <div><label>开票抬头</label> <cc1:CtlMT ID="mtoverobject" runat="server" MTType="7" /> <cc1:CtlText ID="txtobjectname" runat="server" /></div>
        <div><label>联系人</label> <cc1:CtlMT ID="txtDPContactPersonNo" runat="server" /> <label>联系邮箱</label> <cc1:CtlText ID="txtDPContactTel" runat="server" /></div>
        <div><label>特定业务</label> <cc1:CtlConst ID="ctInvoiceServiceType" runat="server" ConstType="9096007" /> <label>结算方式</label> <cc1:CtlConst ID="ctAccBillPayType" runat="server" ConstType="9001815" /></div>
        <div><label>仓库</label> <cc1:CtlMT ID="MTswh" runat="server" MTType="503" /> <label>合计开票</label> <cc1:CtlConst ID="ctCumulativesum" runat="server" ConstType="9096008" /></div>
        <div><label>税号</label> <cc1:CtlText ID="txtTaxCode" runat="server" /> <label>地址电话</label> <cc1:CtlText ID="txtEMail3" runat="server" /></div>
        <div><label>开户行</label> <cc1:CtlText ID="txtRMBBankName" runat="server" /> <label>银行账号</label> <cc1:CtlText ID="txtRMBBankCode" runat="server" /></div>
        <div><label>发票备注</label> <cc1:CtlText ID="txtInvoiceNote" runat="server" Rows="3" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="确定" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
