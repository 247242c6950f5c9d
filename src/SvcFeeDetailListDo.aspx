<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTransportSeaList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>海运派车</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="13010" />
    </form>
</body>
</html>
