<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.InternalCheck" %>
<html><head><title>InternalCheck</title></head>
<body><form id="form1" runat="server"></form></body></html>
