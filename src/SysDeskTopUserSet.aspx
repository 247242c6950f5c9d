<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysDeskTopUserSet" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>员工桌面</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>员工编号</td><td><cc1:CtlMT ID="mtEmployeeNo" runat="server" MTType="1" /></td></tr>
            <tr><td>姓名</td><td><cc1:CtlText ID="txtEmployeeNameC" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href='SysDeskTopUserSet.aspx'" /> <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
