<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ReviewNoRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<html><head><meta charset="utf-8" /><title><%: strMyTitle %></title></head>
<body><form id="Form1" runat="server">
<cc1:CtlText id="txtReviewnote" runat="server" />
<%: strMyTitle %>
<cc1:CtlButton id="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
<input type="button" id="BtnSave" runat="server" />
</form>
    <input type="hidden" id="lOK" value="<%= lok %>" /></body></html>
