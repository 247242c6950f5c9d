<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysCaptionRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>标题</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>标题索引</td><td><cc1:CtlNumber ID="nmCaptionIndex" runat="server" /></td></tr>
            <tr><td>中文</td><td><cc1:CtlText ID="txtCaption0" runat="server" /></td></tr>
            <tr><td>英文</td><td><cc1:CtlText ID="txtCaption1" runat="server" /></td></tr>
            <tr><td>语言2</td><td><cc1:CtlText ID="txtCaption2" runat="server" /></td></tr>
            <tr><td>语言3</td><td><cc1:CtlText ID="txtCaption3" runat="server" /></td></tr>
            <tr><td>语言4</td><td><cc1:CtlText ID="txtCaption4" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
