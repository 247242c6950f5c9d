<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OMSLogiOrderRecNew" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>物流订单</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>物流订单</div>
    </form>
</body>
</html>
