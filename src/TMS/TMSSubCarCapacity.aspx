<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSSubCarCapacity" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆容量</title>
</head>
<body>
    <form id="form1" runat="server">
        <div id="CarTypeName"><%= oCarType.ContainerTypeNameC %></div><div id="ConMaxWT"><%= oCarType.ConMaxWT %></div><div id="ConCapacity"><%= oCarType.ConCapacity %></div>
    </form>
</body>
</html>
