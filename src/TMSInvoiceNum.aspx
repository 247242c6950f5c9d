<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSInvoiceNum" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>发票号码</title>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>发票号码</td><td><cc1:CtlText ID="txtAccountCode" runat="server" /></td></tr>
            <tr><td>号段一</td><td><cc1:CtlNumber ID="nmInvoiceFrom" runat="server" /> - <cc1:CtlNumber ID="numInvoiceTo" runat="server" /></td></tr>
            <tr><td>号段二</td><td><cc1:CtlNumber ID="nmInvoiceFrom1" runat="server" /> - <cc1:CtlNumber ID="numInvoiceTo1" runat="server" /></td></tr>
            <tr><td>号段三</td><td><cc1:CtlNumber ID="nmInvoiceFrom2" runat="server" /> - <cc1:CtlNumber ID="numInvoiceTo2" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
