<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanAttitudeList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>服务评价</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListHTML ID="Ctllistview1" runat="server" FormIndex="21000" />
    </form>
</body>
</html>
