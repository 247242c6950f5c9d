<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysEDIObjFieldRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>EDI导入字段</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>字段号</td><td><cc1:CtlNumber ID="nmEDIObjFieldID" runat="server" /></td></tr>
            <tr><td>对象号</td><td><cc1:CtlNumber ID="nmEDIObjectID" runat="server" /></td></tr>
            <tr><td>字段名</td><td><cc1:CtlText ID="txtFieldName" runat="server" /></td></tr>
            <tr><td>字段类型</td><td><cc1:CtlConst ID="ctEDIFieldType" runat="server" ConstType="9000204" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtEDIFieldNote" runat="server" /></td></tr>
            <tr><td>对应列</td><td><cc1:CtlNumber ID="nmMatchColIdx" runat="server" /></td></tr>
            <tr><td>数据类型</td><td><cc1:CtlConst ID="ctDataType" runat="server" ConstType="9000205" /></td></tr>
            <tr><td>匹配SQL</td><td><cc1:CtlText ID="txtMTMatchSQL" runat="server" Rows="3" /></td></tr>
            <tr><td>转换脚本</td><td><cc1:CtlText ID="txtFieldCvtScript" runat="server" Rows="3" /></td></tr>
            <tr><td>默认值</td><td><cc1:CtlText ID="txtFieldDefValue" runat="server" /></td></tr>
            <tr><td>必填</td><td><cc1:CtlConst ID="ctMustFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIdx" runat="server" /></td></tr>
            <tr><td>对象属性</td><td><cc1:CtlText ID="txtObjPropertyName" runat="server" /></td></tr>
            <tr><td>属性匹配号</td><td><cc1:CtlNumber ID="nmObjPropertyMatchIdx" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
