<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.Test_M" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>Test_M</title>
</head>
<body>
    <form id="Form1" runat="server">
    </form>
</body>
</html>
