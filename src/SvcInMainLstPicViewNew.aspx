<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcInMainLstPicViewNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<html><head><title>SvcInMainLstPicViewNew</title></head>
<body><form id="Form1" runat="server">
<asp:DataList ID="DataList1" runat="server" RepeatColumns="4">
    <ItemTemplate><a href='<%# GetPosition(Convert.ToString(Eval("PicPath")), Convert.ToInt32(Eval("PicFromType"))) %>' target="_blank"><img src='<%# GetPosition(Convert.ToString(Eval("PicPath")), Convert.ToInt32(Eval("PicFromType"))) %>' width="200" alt='<%# Eval("PicFileName") %>' /></a></ItemTemplate>
</asp:DataList>
<cc1:CtlButton id="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
<cc1:CtlListView id="Ctllistview1" runat="server" />
</form></body></html>
