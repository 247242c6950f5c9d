<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinancialAnalysis" %>
<html><head><title>FinancialAnalysis</title></head>
<body><form id="form1" runat="server"></form></body></html>
