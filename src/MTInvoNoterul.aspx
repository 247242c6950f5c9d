<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTInvoNoterul" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发票备注规则</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>规则编号</td><td><cc1:CtlText ID="txtInvoNoterulNo" runat="server" /></td></tr>
            <tr><td>规则名称</td><td><cc1:CtlText ID="txtRulName" runat="server" /></td></tr>
            <tr><td>业务对象</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>费用名称方式</td><td><cc1:CtlConst ID="ctPrintFeeNameType" runat="server" ConstType="9000601" /></td></tr>
            <tr><td>发票类型</td><td><cc1:CtlConst ID="ctInvoType" runat="server" ConstType="9000602" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="9000603" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>规则内容</td><td><cc1:CtlText ID="txtRulMark" runat="server" Rows="3" /></td></tr>
            <tr><td>最后修改人</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>最后修改日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
