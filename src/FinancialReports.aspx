<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinancialReports" %>
<html><head><title>FinancialReports</title></head>
<body><form id="form1" runat="server"></form></body></html>
