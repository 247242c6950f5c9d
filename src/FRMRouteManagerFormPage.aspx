<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FRMRouteManagerFormPage" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>线路</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>起运地</td><td><cc1:CtlText ID="txtDeparture" runat="server" /></td></tr>
            <tr><td>目的地</td><td><cc1:CtlText ID="txtDestination" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" /></td></tr>
        </table>
    </form>
</body>
</html>
