<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanLCByPallet" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>库位</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListHTML ID="CtlListview2" runat="server" FormIndex="11001" />
    </form>
</body>
</html>
