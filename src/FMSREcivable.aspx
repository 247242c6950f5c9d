<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSREcivable" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>应收账龄(客户)</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="13050" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
