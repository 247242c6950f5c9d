<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSBWInvoicePrint" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>全电发票开具</title>
</head>
<body>
    <form id="form1" runat="server">
        <div id="Msg" data-key="<%= lMainKey %>" data-user="<%= HttpUtility.HtmlEncode(strUserNo) %>"><%= HttpUtility.HtmlEncode(strMsg) %></div>
    </form>
</body>
</html>
