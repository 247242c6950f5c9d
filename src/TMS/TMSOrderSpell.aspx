<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderSpell" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>拼单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>拼单号</td><td><cc1:CtlText ID="txtOP2No" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
        <span id="strMsg"><%= strMsg %></span>
    </form>
</body>
</html>
