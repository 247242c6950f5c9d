<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTProfitCenter" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>利润中心</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlText ID="txtSectionNo" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtSectionNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtSectionNameE" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>DeleteFlag</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartMentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="402" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
