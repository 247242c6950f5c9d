<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.NoteCostExl" %>
<html><head><title>NoteCostExl</title></head>
<body><form id="form1" runat="server"></form></body></html>
