<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTObjectRecWHMaxStock" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>最高库存</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>最高库存</td><td><cc1:CtlText ID="txtMaxStock" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
