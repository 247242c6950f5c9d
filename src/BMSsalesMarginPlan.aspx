<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSsalesMarginPlan" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>销售毛利计划</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
