<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSChkAccount_Split" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>拆分费用</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>费用: <%= strAccInfo %></div>
    </form>
</body>
</html>
