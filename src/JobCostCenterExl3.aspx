<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl3" %>
<html><head><title>JobCostCenterExl3</title></head>
<body><form id="form1" runat="server"></form></body></html>
