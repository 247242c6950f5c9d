<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinOtherVoucherRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>其他凭证</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>凭证号</td><td><cc1:CtlText ID="txtVoucherCode" runat="server" /></td></tr>
            <tr><td>凭证类型</td><td><cc1:CtlConst ID="ctVoucherType" runat="server" ConstType="9001805" /></td></tr>
            <tr><td>凭证日期</td><td><cc1:CtlDate ID="dtVoucherDate" runat="server" /></td></tr>
            <tr><td>摘要</td><td><cc1:CtlText ID="txtVoucherNote" runat="server" /></td></tr>
            <tr><td>借方合计</td><td><cc1:CtlNumber ID="nmVPayMakeAmount" runat="server" /></td></tr>
            <tr><td>贷方合计</td><td><cc1:CtlNumber ID="nmVPayMakeCreditAmount" runat="server" /></td></tr>
            <tr><td>差额</td><td><cc1:CtlNumber ID="nmDifference" runat="server" /></td></tr>
            <tr><td>销账标识</td><td><cc1:CtlConst ID="ctVOverFlag" runat="server" ConstType="9001810" /></td></tr>
            <tr><td>销账日期</td><td><cc1:CtlDate ID="dtVOverDate" runat="server" /></td></tr>
            <tr><td>销账人</td><td><cc1:CtlMT ID="mtVOverPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>确认标识</td><td><cc1:CtlConst ID="ctVConfirmFlag" runat="server" ConstType="9001811" /></td></tr>
            <tr><td>确认日期</td><td><cc1:CtlDate ID="dtVConfirmDate" runat="server" /></td></tr>
            <tr><td>确认人</td><td><cc1:CtlMT ID="mtVConfirmPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnOK" runat="server" value="确认" /> <input type="button" id="BtnCopy" runat="server" value="复制" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
