<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMAgreementSupRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>补充条款</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>条款编号</td><td><cc1:CtlText ID="txtCRMAgreementSupCode" runat="server" /></td></tr>
            <tr><td>条款内容</td><td><cc1:CtlText ID="txtCRMAgreementContent" runat="server" /></td></tr>
            <tr><td>经办人</td><td><cc1:CtlMT ID="mtCRMAgreementOpNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
    </form>
</body>
</html>
