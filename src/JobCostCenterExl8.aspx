<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl8" %>
<html><head><title>JobCostCenterExl8</title></head>
<body><form id="form1" runat="server"></form></body></html>
