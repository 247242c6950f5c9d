<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTDriveRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>司机信息</title>
    <script type="text/javascript"><%= strCheckForm %></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>司机编号</td><td><cc1:CtlText ID="txtDriverNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>中文姓名</td><td><cc1:CtlText ID="txtDriverNameC" runat="server" /></td></tr>
            <tr><td>英文姓名</td><td><cc1:CtlText ID="txtDriverNameE" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>所属单位</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>员工</td><td><cc1:CtlMT ID="mtEmployeeNo" runat="server" MTType="1" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>身份证号</td><td><cc1:CtlText ID="txtIDCode" runat="server" /></td></tr>
            <tr><td>手机</td><td><cc1:CtlText ID="txtMobile" runat="server" /></td></tr>
            <tr><td>地址</td><td><cc1:CtlText ID="txtAddress" runat="server" /></td></tr>
            <tr><td>电子邮件</td><td><cc1:CtlText ID="txtEmail" runat="server" /></td></tr>
            <tr><td>户籍地址</td><td><cc1:CtlText ID="txtIDAddress" runat="server" /></td></tr>
            <tr><td>入职日期</td><td><cc1:CtlDate ID="dtWorkDate" runat="server" /></td></tr>
            <tr><td>出生日期</td><td><cc1:CtlDate ID="dtBirthDate" runat="server" /></td></tr>
            <tr><td>婚姻状况</td><td><cc1:CtlConst ID="lMarrigeType" runat="server" ConstType="9000509" /></td></tr>
            <tr><td>职业资格</td><td><cc1:CtlText ID="txtProfession" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txttel" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td></td><td><asp:CustomValidator ID="CustomValidator1" runat="server" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
