<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl6" %>
<html><head><title>JobCostCenterExl6</title></head>
<body><form id="form1" runat="server"></form></body></html>
