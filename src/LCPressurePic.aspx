<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.LCPressurePic" %>
<%@ Register TagPrefix="dotnet" Namespace="dotnetCHARTING" Assembly="dotnetCHARTING" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>库位状态</title>
</head>
<body>
    <dotnet:Chart ID="pre" runat="server" />
</body>
</html>
