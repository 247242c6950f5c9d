<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobUncollectedExl" %>
<html><head><title>JobUncollectedExl</title></head>
<body><form id="form1" runat="server"></form></body></html>
