<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleOpMsg" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>消息</title>
</head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
