<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSSubRedInvoice" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发票红冲</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>红冲人</td><td><cc1:CtlMT ID="mtSubRedPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>红冲日期</td><td><cc1:CtlDate ID="dtSubRedDate" runat="server" /></td></tr>
            <tr><td>红冲类型</td><td><cc1:CtlConst ID="ctSubRedType" runat="server" ConstType="9001800" /></td></tr>
            <tr><td>红冲说明</td><td><cc1:CtlText ID="txtSubRedNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
