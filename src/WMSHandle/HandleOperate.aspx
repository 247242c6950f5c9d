<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleOperate" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>手持终端</title>
</head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
