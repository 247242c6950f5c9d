<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcInvoiceMany" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>多票开票</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
