<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcIPDFPicView" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>图片</title>
</head>
<body>
    <form id="Form1" runat="server">
        <asp:DataList ID="DataList1" runat="server" RepeatColumns="4">
            <ItemTemplate><a href='<%# GetPosition(Convert.ToString(Eval("PicPath"))) %>' target="_blank"><img src='<%# GetPosition(Convert.ToString(Eval("PicPath"))) %>' width="200" alt='<%# Eval("PicFileName") %>' /></a></ItemTemplate>
        </asp:DataList>
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" Visible="false" />
    </form>
</body>
</html>
