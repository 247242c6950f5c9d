<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSPlaneOrderDown" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>核对单下载</title>
</head>
<body>
    <form id="form1" runat="server">

    </form>
</body>
</html>
