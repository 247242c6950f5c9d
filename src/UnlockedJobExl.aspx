<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.UnlockedJobExl" %>
<html><head><title>UnlockedJobExl</title></head>
<body><form id="form1" runat="server"></form></body></html>
