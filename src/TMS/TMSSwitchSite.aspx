<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSSwitchSite" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>切换分公司</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>TMSSiteNo</td><td><cc1:CtlMT ID="mtTMSSiteNo" runat="server" MTType="1500" /></td></tr>
            <tr><td>DepartmentFromNo</td><td><cc1:CtlMT ID="mtDepartmentFromNo" runat="server" MTType="400" /></td></tr>
            <tr><td>DepartmentToNo</td><td><cc1:CtlMT ID="mtDepartmentToNo" runat="server" MTType="400" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname;" /></div>
    </form>
</body>
</html>
