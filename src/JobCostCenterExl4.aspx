<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl4" %>
<html><head><title>JobCostCenterExl4</title></head>
<body><form id="form1" runat="server"></form></body></html>
