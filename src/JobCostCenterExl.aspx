<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl" %>
<html><head><title>JobCostCenterExl</title></head>
<body><form id="form1" runat="server"></form></body></html>
