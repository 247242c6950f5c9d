<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WXSendNotiMsg" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发送微信通知</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>模板ID</td><td><cc1:CtlText ID="txtTempletID" runat="server" /></td></tr>
            <tr><td>链接</td><td><cc1:CtlText ID="txtLinkUrl" runat="server" /></td></tr>
            <tr><td>标题</td><td><cc1:CtlText ID="txtMSG0" runat="server" /></td></tr>
            <tr><td>内容1</td><td><cc1:CtlText ID="txtMSG1" runat="server" /></td></tr>
            <tr><td>内容2</td><td><cc1:CtlText ID="txtMSG2" runat="server" /></td></tr>
            <tr><td>内容3</td><td><cc1:CtlText ID="txtMSG3" runat="server" /></td></tr>
            <tr><td>内容4</td><td><cc1:CtlText ID="txtMSG4" runat="server" /></td></tr>
            <tr><td>内容5</td><td><cc1:CtlText ID="txtMSG5" runat="server" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSend1" runat="server" Visible="false" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSend" runat="server" value="发送" />
    </form>
</body>
</html>
