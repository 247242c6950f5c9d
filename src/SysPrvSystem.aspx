<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysPrvSystem" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>权限组</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>可见对象类型</td><td><cc1:CtlCheckList ID="chkObjTypeIdx" runat="server" ConstType="49" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
                <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
