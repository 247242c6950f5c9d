<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SystemSetRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>系统参数</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>参数编号</td><td><cc1:CtlNumber ID="nmSetIndex" runat="server" /></td></tr>
            <tr><td>可否修改</td><td><cc1:CtlConst ID="ctEditFlag" runat="server" ConstType="9000102" /></td></tr>
            <tr><td>参数说明</td><td><cc1:CtlText ID="txtSetDescription" runat="server" /></td></tr>
            <tr><td>参数值</td><td><cc1:CtlText ID="txtSetValue" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href='SystemSetRec.aspx'" /> <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></td></tr>
        </table>
    </form>
</body>
</html>
