<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSExcelCheckNote" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>WMSExcelCheckNote</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
