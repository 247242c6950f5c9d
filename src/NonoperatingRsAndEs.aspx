<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.NonoperatingRsAndEs" %>
<html><head><title>NonoperatingRsAndEs</title></head>
<body><form id="form1" runat="server"></form></body></html>
