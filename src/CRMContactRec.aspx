<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMContactRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>客户联系人</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>联系人编号</td><td><cc1:CtlText ID="txtCRMContactNo" runat="server" /></td></tr>
            <tr><td>中文姓名</td><td><cc1:CtlText ID="txtContactsNameC" runat="server" /></td></tr>
            <tr><td>英文姓名</td><td><cc1:CtlText ID="txtContactsNameE" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>手机</td><td><cc1:CtlText ID="txtMobile" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtEmail" runat="server" /></td></tr>
            <tr><td>职位</td><td><cc1:CtlText ID="txtPosition" runat="server" /></td></tr>
            <tr><td>性别</td><td><cc1:CtlConst ID="ctSex" runat="server" ConstType="9000808" /></td></tr>
            <tr><td>生日</td><td><cc1:CtlDate ID="dtBrithday" runat="server" /></td></tr>
            <tr><td>邮编</td><td><cc1:CtlText ID="txtPostalCode" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>业务类型</td><td><cc1:CtlCheckList ID="ctBusinessType" runat="server" ConstType="9000809" /></td></tr>
            <tr><td>家庭地址</td><td><cc1:CtlText ID="txtFamilyAddress" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtCRMProObjectNo" runat="server" MTType="901" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtSalesContactsNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
    </form>
</body>
</html>
