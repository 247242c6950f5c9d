<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsManagementExl" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>已关job应付出库管理费</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
