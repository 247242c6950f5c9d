<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysDeskTopItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>桌面项目</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>项目名称</td><td><cc1:CtlText ID="txtItemName" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtItemDesc" runat="server" /></td></tr>
            <tr><td>地址</td><td><cc1:CtlText ID="txtItemUrl" runat="server" /></td></tr>
            <tr><td>标题索引</td><td><cc1:CtlNumber ID="nmItemCapIndex" runat="server" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIndex" runat="server" /></td></tr>
            <tr><td>默认高度</td><td><cc1:CtlNumber ID="nmDefHeight" runat="server" /></td></tr>
            <tr><td>默认宽度</td><td><cc1:CtlNumber ID="nmDefWidth" runat="server" /></td></tr>
            <tr><td>权限级别</td><td><cc1:CtlNumber ID="nmPreLevel" runat="server" /></td></tr>
            <tr><td>权限SQL</td><td><cc1:CtlText ID="txtDefPrvSQL" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
