<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTEmployeeDriverRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>司机</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>职工编号</td><td><cc1:CtlText ID="txtEmployeeNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>姓名(中)</td><td><cc1:CtlText ID="txtEmployeeNameC" runat="server" /></td></tr>
            <tr><td>姓名(英)</td><td><cc1:CtlText ID="txtEmployeeNameE" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtEMail" runat="server" /></td></tr>
            <tr><td>手机</td><td><cc1:CtlText ID="txtMobile" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>IDCode</td><td><cc1:CtlText ID="txtIDCode" runat="server" /></td></tr>
            <tr><td>ClassNo</td><td><cc1:CtlMT ID="mtClassNo" runat="server" /></td></tr>
            <tr><td>MTCustomerNo</td><td><cc1:CtlMT ID="mtMTCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href='MTEmployeeDriverRec.aspx'" /></td></tr>
        </table>
    </form>
</body>
</html>
