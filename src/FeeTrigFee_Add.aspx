<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSFeeMatchCheck" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>费用匹配检查</title>
</head>
<body>
    <form id="Form1" runat="server">
    </form>
</body>
</html>
