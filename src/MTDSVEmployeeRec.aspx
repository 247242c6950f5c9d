<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTDSVEmployeeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>DSV 职工</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>姓名(中)</td><td><cc1:CtlText ID="txtEmployeeNameC" runat="server" /></td></tr>
            <tr><td>姓名(英)</td><td><cc1:CtlText ID="txtEmployeeNameE" runat="server" /></td></tr>
            <tr><td>Team</td><td><cc1:CtlText ID="txtTeam" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentno" runat="server" MTType="400" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtTEL" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtEmail" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="nmFatherNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ClassNo</td><td><cc1:CtlConst ID="mtClassNo" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
