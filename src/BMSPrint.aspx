<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSPrint" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>发票打印</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>发票ID <span id="InvoiceID"><%= lMainKey %></span> 开票日期 <span id="InvoiceDate"><%= strdtInvoiceDate.ToString("yyyy-MM-dd") %></span></div>
    </form>
</body>
</html>
