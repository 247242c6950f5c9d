<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTransportAIList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>空运派车</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="13008" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
