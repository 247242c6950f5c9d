<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysConstTypeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>常量类型</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>类型名称</td><td><cc1:CtlText ID="txtConstTypeName" runat="server" /></td></tr>
            <tr><td>应用类型</td><td><cc1:CtlConst ID="ctAppType" runat="server" ConstType="9000103" /></td></tr>
            <tr><td>系统类型</td><td><cc1:CtlConst ID="ctSystemType" runat="server" ConstType="9000104" /></td></tr>
            <tr><td>转换索引</td><td><cc1:CtlNumber ID="nmConvertIdx" runat="server" /></td></tr>
            <tr><td>列表索引</td><td><cc1:CtlNumber ID="nmListIdx" runat="server" /></td></tr>
            <tr><td>表名</td><td><cc1:CtlText ID="txtTableName" runat="server" /></td></tr>
            <tr><td>字段名</td><td><cc1:CtlText ID="txtFieldName" runat="server" /></td></tr>
            <tr><td>子表名</td><td><cc1:CtlText ID="txtSubTableName" runat="server" /></td></tr>
            <tr><td>子字段名</td><td><cc1:CtlText ID="txtSubFieldName" runat="server" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtConstNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
