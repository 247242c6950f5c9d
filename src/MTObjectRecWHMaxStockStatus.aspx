<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTObjectRecWHMaxStockStatus" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>最高库存限制</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>最高库存限制</td><td><cc1:CtlConst ID="ctMaxStockStatus" runat="server" ConstType="9000101" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
