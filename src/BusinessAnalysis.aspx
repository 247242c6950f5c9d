<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BusinessAnalysis" %>
<html><head><title>BusinessAnalysis</title></head>
<body><form id="form1" runat="server"></form></body></html>
