<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMCreditRelateRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>关联客户授信</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
    </form>
</body>
</html>
