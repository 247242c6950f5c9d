<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.Login" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>ObneNia</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table style="margin:80px auto">
            <tr><td><label for="txtUser">用户名</label></td><td><input type="text" id="txtUser" runat="server" /></td></tr>
            <tr><td><label for="txtPassword">密码</label></td><td><input type="password" id="txtPassword" runat="server" /></td></tr>
            <tr><td></td><td><input type="submit" id="btnLogin" value="登录" runat="server" /></td></tr>
        </table>
    </form>
</body>
</html>
