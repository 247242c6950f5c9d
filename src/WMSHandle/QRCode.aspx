<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.QRCode" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>二维码</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Button ID="btnPrint" runat="server" Text="打印" OnClientClick="window.print();return false;" />
    </form>
</body>
</html>
