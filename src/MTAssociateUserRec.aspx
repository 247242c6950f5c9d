<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTAssociateUserRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>关联用户</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>职工编号</td><td><cc1:CtlMT ID="mtEmployeeNo" runat="server" MTType="1" /></td></tr>
            <tr><td>WXPublicOpenID</td><td><cc1:CtlMT ID="mtWXPublicOpenID" runat="server" /></td></tr>
            <tr><td>WXProgramOpenID</td><td><cc1:CtlMT ID="mtWXProgramOpenID" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSend1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSend').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSend" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
