<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JobCostCenterExl2" %>
<html><head><title>JobCostCenterExl2</title></head>
<body><form id="form1" runat="server"></form></body></html>
