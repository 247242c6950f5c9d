<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSJOBSeaOrder" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>抽单</title>
    <script type="text/javascript">
        function G_DialogClose(r) { if (window.opener) window.close(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>CDDate</td><td><cc1:CtlDate ID="dtCDDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
