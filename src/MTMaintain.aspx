<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTMaintain" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>代码维护</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>代码</td><td><cc1:CtlText ID="txtMainNo" runat="server" /></td></tr>
            <tr><td>辅助代码</td><td><cc1:CtlText ID="txtSubNo" runat="server" /></td></tr>
            <tr><td>名称</td><td><cc1:CtlText ID="txtMainName" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtSubName" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
