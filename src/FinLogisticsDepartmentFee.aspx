<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinLogisticsDepartmentFee" %>
<html><head><title>FinLogisticsDepartmentFee</title></head>
<body><form id="form1" runat="server"></form></body></html>
