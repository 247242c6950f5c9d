<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMBasePushReminder" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>推送提醒</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtMailbox" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnNew" runat="server" value="新增" /></td></tr>
        </table>
    </form>
</body>
</html>
