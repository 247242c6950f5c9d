<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HospitalityDetailNew" %>
<html><head id="Head1" runat="server"><title>HospitalityDetailNew</title></head>
<body><form id="form1" runat="server"></form></body></html>
