<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FRMProject" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>运价项目</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>项目编号</td><td><cc1:CtlText ID="txtProjectNo" runat="server" /></td></tr>
            <tr><td>项目名称</td><td><cc1:CtlText ID="txtProjectTitle" runat="server" /></td></tr>
            <tr><td>开始日期</td><td><cc1:CtlDate ID="dtStartDate" runat="server" /></td></tr>
            <tr><td>结束日期</td><td><cc1:CtlDate ID="dtEndDate" runat="server" /></td></tr>
            <tr><td>报价截止</td><td><cc1:CtlDate ID="dtQuoteExpirationTime" runat="server" /></td></tr>
            <tr><td>项目状态</td><td><cc1:CtlConst ID="ctProjectStatus" runat="server" ConstType="9001700" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakePerson" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakeDate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtProjectRemark" runat="server" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000501" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlNumber ID="nmSubLevel" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlText ID="txtFatherNo" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandardCode" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnPublish" runat="server" value="发布" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
        </table>
    </form>
</body>
</html>
