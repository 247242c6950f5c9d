<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanMsgRecvList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>收到的消息</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListHTML ID="Ctllistview1" runat="server" FormIndex="11000" />
    </form>
</body>
</html>
