<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TestEditGridList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>编辑表格测试</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="9203" />
        <cc1:CtlEditGrid ID="CtlEditGrid1" runat="server" FormIndex="9202" />
    </form>
</body>
</html>
