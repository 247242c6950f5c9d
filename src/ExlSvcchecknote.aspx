<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ExlSvcchecknote" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>对账单导出</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
