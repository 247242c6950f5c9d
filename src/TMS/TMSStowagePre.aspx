<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSStowagePre" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>预配载</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
