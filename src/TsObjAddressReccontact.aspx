<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsObjAddressReccontact" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>地址联系人</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>联系人代码</td><td><cc1:CtlMT ID="mtContactNo" runat="server" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlText ID="txtContactName" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtContactTel" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtContactMail" runat="server" /></td></tr>
            <tr><td>手机</td><td><cc1:CtlText ID="txtContactMobile" runat="server" /></td></tr>
            <tr><td>联系人类型</td><td><cc1:CtlConst ID="conContactType" runat="server" ConstType="9000607" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="conValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="conDeleteFlag" runat="server" ConstType="9000618" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
