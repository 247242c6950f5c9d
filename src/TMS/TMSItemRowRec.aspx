<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSItemRowRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改行号</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div id="lok"><%= lok %></div>
        <table>
            <tr><td>ItemRow</td><td><cc1:CtlText ID="txtItemRow" runat="server" /></td></tr>
            <tr><td>ItemID</td><td><cc1:CtlText ID="txtItemID" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
