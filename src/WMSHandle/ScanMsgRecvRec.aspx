<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanMsgRecvRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>消息</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>主题</td><td><cc1:CtlText ID="txtSubstract" runat="server" /></td></tr>
            <tr><td>内容</td><td><cc1:CtlText ID="txtContent" runat="server" /></td></tr>
            <tr><td>发送人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>发送日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>有效期自</td><td><cc1:CtlDate ID="dtValidFromDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>至</td><td><cc1:CtlDate ID="dtValidToDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>接收人</td><td><cc1:CtlMT ID="mtToPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>阅读</td><td><cc1:CtlConst ID="ctReadFlag" runat="server" ConstType="9001100" /></td></tr>
        </table>
    </form>
    <script type="text/javascript">var strUrlBase = '<%= HttpUtility.JavaScriptStringEncode(strUrlBase) %>', strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
