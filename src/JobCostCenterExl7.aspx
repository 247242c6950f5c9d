<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl7" %>
<html><head><title>JobCostCenterExl7</title></head>
<body><form id="form1" runat="server"></form></body></html>
