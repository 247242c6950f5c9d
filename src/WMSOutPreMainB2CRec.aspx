<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutPreMainB2CRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>B2C出库预约</title>
</head>
<body>
    <form id="form1" runat="server">

    </form>
</body>
</html>
