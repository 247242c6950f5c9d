<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMACWRecivable2" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>应收账龄</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="submit" id="BtnQuery" value="查询" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
