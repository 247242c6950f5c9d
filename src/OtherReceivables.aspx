<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OtherReceivables" %>
<html><head><title>OtherReceivables</title></head>
<body><form id="form1" runat="server"></form></body></html>
