<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarDepart" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发车</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>发车时间</td><td><cc1:CtlDate ID="dtOrderNode3Date" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
    <input type="hidden" id="lOK" value="<%= lok %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
