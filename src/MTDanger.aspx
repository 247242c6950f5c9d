<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTDanger" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>危险品</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>UN编号</td><td><cc1:CtlText ID="txtUNCode" runat="server" /></td></tr>
            <tr><td>类别</td><td><cc1:CtlText ID="txtClass" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtDangerNameC" runat="server" /></td></tr>
            <tr><td>物质</td><td><cc1:CtlText ID="txtSubstance" runat="server" /></td></tr>
            <tr><td>EMS</td><td><cc1:CtlText ID="txtEms" runat="server" /></td></tr>
            <tr><td>隔离</td><td><cc1:CtlText ID="txtSeperate" runat="server" /></td></tr>
            <tr><td>描述</td><td><cc1:CtlText ID="txtDescription" runat="server" /></td></tr>
            <tr><td>包装</td><td><cc1:CtlText ID="txtPackage" runat="server" /></td></tr>
            <tr><td>副危险</td><td><cc1:CtlText ID="txtSubDanger" runat="server" /></td></tr>
            <tr><td>运输名称</td><td><cc1:CtlText ID="txtTransName" runat="server" /></td></tr>
            <tr><td>IMDG代码</td><td><cc1:CtlText ID="txtIMDGCode" runat="server" /></td></tr>
            <tr><td>闪点</td><td><cc1:CtlText ID="txtFlashPoint" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="Button1" runat="server" value="关闭" onclick="window.close()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
