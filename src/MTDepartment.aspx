<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTDepartment" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>部门</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>部门</td><td><cc1:CtlText ID="txtDepartmentNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>LocatePortNo</td><td><cc1:CtlMT ID="mtLocatePortNo" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="400" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>BaseCurrType</td><td><cc1:CtlConst ID="ctBaseCurrType" runat="server" /></td></tr>
            <tr><td>部门名称(中)</td><td><cc1:CtlText ID="txtDepartmentNameC" runat="server" /></td></tr>
            <tr><td>部门名称(英)</td><td><cc1:CtlText ID="txtDepartmentNameE" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>RMBBankName</td><td><cc1:CtlText ID="txtRMBBankName" runat="server" /></td></tr>
            <tr><td>CompanyNo</td><td><cc1:CtlMT ID="mtCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>RMBBankCode</td><td><cc1:CtlText ID="txtRMBBankCode" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>USDBankName</td><td><cc1:CtlText ID="txtUSDBankName" runat="server" /></td></tr>
            <tr><td>USDBankCode</td><td><cc1:CtlText ID="txtUSDBankCode" runat="server" /></td></tr>
            <tr><td>LeaderNo</td><td><cc1:CtlMT ID="mtLeaderNo" runat="server" MTType="1" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
