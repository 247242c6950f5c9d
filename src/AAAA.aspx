<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.AAAA" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>AAAA</title>
</head>
<body>
    <form id="form1" runat="server">
        <div id="AppType"><%= lAppType %></div>
    </form>
</body>
</html>
