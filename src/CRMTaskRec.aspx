<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMTaskRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>CRM任务</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>任务</td><td><cc1:CtlText ID="txtCRMTaskNo" runat="server" /></td></tr>
            <tr><td>任务名称</td><td><cc1:CtlText ID="txtCRMTaskNameC" runat="server" /></td></tr>
            <tr><td>CRMTaskNameE</td><td><cc1:CtlText ID="txtCRMTaskNameE" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>任务内容</td><td><cc1:CtlText ID="txtTaskContent" runat="server" /></td></tr>
            <tr><td>TaskCondition</td><td><cc1:CtlConst ID="ctTaskCondition" runat="server" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtCRMProObjectNo" runat="server" MTType="901" /></td></tr>
            <tr><td>TaskFunctionaryNo</td><td><cc1:CtlMT ID="mtTaskFunctionaryNo" runat="server" MTType="1" /></td></tr>
            <tr><td>TaskBeginDate</td><td><cc1:CtlDate ID="dtTaskBeginDate" runat="server" /></td></tr>
            <tr><td>TaskoverDate</td><td><cc1:CtlDate ID="dtTaskoverDate" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingdate" runat="server" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLastpersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改日期</td><td><cc1:CtlDate ID="dtLastDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
