<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinProfitassetsliabilities" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>资产负债利润表</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
