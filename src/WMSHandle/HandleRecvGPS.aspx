<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleRecvGPS" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>GPS</title>
</head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
