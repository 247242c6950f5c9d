<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMToRenewRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>协议续签</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>协议期限起</td><td><cc1:CtlDate ID="dtDeadlineDate" runat="server" /></td></tr>
            <tr><td>协议期限终</td><td><cc1:CtlDate ID="dtDeadlineEndDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
    </form>
</body>
</html>
