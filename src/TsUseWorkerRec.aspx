<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsUseWorkerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>工种人员</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>作业类型</td><td><cc1:CtlConst ID="ctTsWorkType" runat="server" ConstType="9000516" /></td></tr>
            <tr><td>作业人员</td><td><cc1:CtlMT ID="mtWorkPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td></tr>
            <tr><td>计件单价</td><td><cc1:CtlNumber ID="nmTsPrice" runat="server" /></td></tr>
            <tr><td>基本工资</td><td><cc1:CtlNumber ID="nmBasePrice" runat="server" /></td></tr>
            <tr><td>角色</td><td><cc1:CtlConst ID="ctRoleType" runat="server" ConstType="9000517" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtTsWorkNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="9502" />
        <cc1:CtlListView ID="CtlListView1" runat="server" FormIndex="9502" QueryID="CtlQuery1" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
</body>
</html>
