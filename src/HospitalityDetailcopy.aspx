<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HospitalityDetailcopy" %>
<html><head><title>HospitalityDetailcopy</title></head>
<body><form id="form1" runat="server"></form></body></html>
