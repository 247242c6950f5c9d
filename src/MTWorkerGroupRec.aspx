<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTWorkerGroupRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>工种分组</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>工种分组编号</td><td><cc1:CtlText ID="txtWorkerGroupNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtWorkerGroupNameC" runat="server" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlConst ID="ctSubLevel" runat="server" ConstType="9000511" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000501" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="502" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtWorkerGroupNameE" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>班组</td><td><cc1:CtlMT ID="mtClassNo" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
