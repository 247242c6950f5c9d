<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcMergeInvChkAcc" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>对账单合并开票</title>
    <script type="text/javascript" src="SvcInvoice.js"></script>
    <script type="text/javascript">window.onload = function () { SvcInvoDone(<%= lOK %>); };</script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>发票类型</label> <cc1:CtlConst ID="ctInvoiceType" runat="server" ConstType="9096001" /></div>
        <div><label>币种</label> <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /> <label>美元汇率</label> <cc1:CtlNumber ID="nmUSDExchangeRate" runat="server" /></div>
        <div><label>税率</label> <cc1:CtlConst ID="ctTaxRate" runat="server" ConstType="9096002" /></div>
        <div><label>开票项目</label> <cc1:CtlConst ID="ctFeeName" runat="server" ConstType="9096003" /> <cc1:CtlConst ID="ctFeeName1" runat="server" ConstType="9096003" /> <cc1:CtlConst ID="ctFeeName2" runat="server" ConstType="9096003" /> <cc1:CtlConst ID="ctFeeName3" runat="server" ConstType="9096003" /></div>
        <div><label>开票方式</label> <cc1:CtlConst ID="ctInvoModeFlag" runat="server" ConstType="9096004" /></div>
        <div><label>开票部门</label> <cc1:CtlMT ID="mtKPDepartmentNo" runat="server" MTType="400" /></div>
        <div><label>结算对象</label> <cc1:CtlMT ID="mtAccountObjectNo" runat="server" MTType="7" /></div>
        <div><label>开票抬头</label> <cc1:CtlMT ID="mtoverobject" runat="server" MTType="7" /> <cc1:CtlText ID="txtobjectname" runat="server" /></div>
        <div><label>发票备注</label> <cc1:CtlText ID="txtInvoiceNote" runat="server" Rows="3" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="确定" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
