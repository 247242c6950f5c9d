<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysEDIObjectRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>EDI导入对象</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>对象号</td><td><cc1:CtlNumber ID="nmEDIObjectID" runat="server" /></td></tr>
            <tr><td>规则号</td><td><cc1:CtlNumber ID="nmEDIRuleIdx" runat="server" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtEDIDesc" runat="server" /></td></tr>
            <tr><td>导入类型</td><td><cc1:CtlConst ID="ctEDIType" runat="server" ConstType="9000202" /></td></tr>
            <tr><td>业务对象</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>起始行</td><td><cc1:CtlText ID="txtRowStart" runat="server" /></td></tr>
            <tr><td>Excel版本</td><td><cc1:CtlConst ID="ctExcelType" runat="server" ConstType="9000203" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>制作日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>制作人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
