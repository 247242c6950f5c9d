<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSExcelDownInvo" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>WMSExcelDownInvo</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
