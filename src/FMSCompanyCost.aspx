<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSCompanyCost" %>
<html><head><title>FMSCompanyCost</title></head>
<body><form id="form1" runat="server"></form></body></html>
