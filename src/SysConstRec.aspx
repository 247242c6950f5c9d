<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysConstRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>常量</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>常量值</td><td><cc1:CtlText ID="txtConstValue" runat="server" /></td></tr>
            <tr><td>中文</td><td><cc1:CtlText ID="txtLanguage0" runat="server" /></td></tr>
            <tr><td>英文</td><td><cc1:CtlText ID="txtLanguage1" runat="server" /></td></tr>
            <tr><td>语言2</td><td><cc1:CtlText ID="txtLanguage2" runat="server" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIdx" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
