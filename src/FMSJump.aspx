<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSJump" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>跳转</title>
</head>
<body>
    <form id="Form1" runat="server">

    </form>
</body>
</html>
