<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutPreItemDtlViewLst" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>预约单货物明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <div id="Tab0"><cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="16002" /></div>
        <div id="Tab1"><cc1:CtlListView ID="Ctllistview2" runat="server" FormIndex="16003" /></div>
    </form>
</body>
</html>
