<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarLinerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆到站</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>LinerSiteNo</td><td><cc1:CtlMT ID="mtLinerSiteNo" runat="server" MTType="1500" /></td></tr>
            <tr><td>LinerkLocType</td><td><cc1:CtlConst ID="ctLinerkLocType" runat="server" ConstType="9001504" /></td></tr>
            <tr><td>LinerPreArrDate</td><td><cc1:CtlDate ID="dtLinerPreArrDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>LinerActArrDate</td><td><cc1:CtlDate ID="dtLinerActArrDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>LinerPreIssueDate</td><td><cc1:CtlDate ID="dtLinerPreIssueDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>LinerActIssueDate</td><td><cc1:CtlDate ID="dtLinerActIssueDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname;" /></div>
    </form>
</body>
</html>
