<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HospitalityDetail" %>
<html><head><title>HospitalityDetail</title></head>
<body><form id="form1" runat="server"></form></body></html>
