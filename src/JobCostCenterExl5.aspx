<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl5" %>
<html><head><title>JobCostCenterExl5</title></head>
<body><form id="form1" runat="server"></form></body></html>
