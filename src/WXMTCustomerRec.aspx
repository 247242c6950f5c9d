<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WXMTCustomerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>微信公众号</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td>
                <td>客户名称</td><td><cc1:CtlText ID="txtCustomerName" runat="server" /></td></tr>
            <tr><td>客户类型</td><td><cc1:CtlConst ID="ctCustomerType" runat="server" ConstType="9001101" /></td>
                <td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>AppID</td><td><cc1:CtlText ID="txtAppID" runat="server" /></td>
                <td>AppSecret</td><td><cc1:CtlText ID="txtAppSecret" runat="server" /></td></tr>
            <tr><td>Token</td><td><cc1:CtlText ID="txtAppToken" runat="server" /></td>
                <td>EncodingAESKey</td><td><cc1:CtlText ID="txtAppEncodingAESKey" runat="server" /></td></tr>
            <tr><td>URL</td><td><cc1:CtlText ID="txtAppURL" runat="server" /></td>
                <td>微信号</td><td><cc1:CtlText ID="txtAppWeiXinID" runat="server" /></td></tr>
            <tr><td>数据URL</td><td><cc1:CtlText ID="txtDataURL" runat="server" /></td>
                <td>备注</td><td><cc1:CtlText ID="txtAppNote" runat="server" /></td></tr>
            <tr><td>邮件服务器</td><td><cc1:CtlText ID="txtEmailSvr" runat="server" /></td>
                <td>邮箱用户</td><td><cc1:CtlText ID="txtEmailUID" runat="server" /></td></tr>
            <tr><td>邮箱密码</td><td><cc1:CtlText ID="txtEmailPWD" runat="server" /></td>
                <td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
