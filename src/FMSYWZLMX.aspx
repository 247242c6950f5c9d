<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSYWZLMX" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>业务账龄明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="submit" id="BtnQuery" value="查询" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
