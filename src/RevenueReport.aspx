<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.RevenueReport" %>
<html><head><title>RevenueReport</title></head>
<body><form id="form1" runat="server"></form></body></html>
