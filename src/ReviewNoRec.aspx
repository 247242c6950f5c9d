<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ReviewNoRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<html><head><title>ReviewNoRec</title></head>
<body><form id="Form1" runat="server">
<cc1:CtlText id="txtReviewnote" runat="server" />
<cc1:CtlButton id="BtnSave1" runat="server" />
<input type="button" id="BtnSave" runat="server" />
</form></body></html>
