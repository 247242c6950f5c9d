<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.DEMO" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>客户拜访</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>拜访编号</td><td><cc1:CtlText ID="txtVisitcode" runat="server" /></td></tr>
            <tr><td>拜访时间</td><td><cc1:CtlDate ID="dtVisitTime" runat="server" ShowTime="true" /></td></tr>
            <tr><td>拜访状态</td><td><cc1:CtlConst ID="ctVisitStatus" runat="server" ConstType="9000902" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>ContentWay</td><td><cc1:CtlConst ID="ctContentWay" runat="server" /></td></tr>
            <tr><td>VisitPersonT</td><td><cc1:CtlText ID="txtVisitPersonT" runat="server" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtCRMProObjectNo" runat="server" MTType="901" /></td></tr>
            <tr><td>任务</td><td><cc1:CtlMT ID="mtCRMTaskNo" runat="server" MTType="902" /></td></tr>
            <tr><td>VisitPlaces</td><td><cc1:CtlText ID="txtVisitPlaces" runat="server" /></td></tr>
            <tr><td>Entourage</td><td><cc1:CtlText ID="txtEntourage" runat="server" /></td></tr>
            <tr><td>VisitType</td><td><cc1:CtlConst ID="ctVisitType" runat="server" /></td></tr>
            <tr><td>VisitStartDate</td><td><cc1:CtlDate ID="dtVisitStartDate" runat="server" /></td></tr>
            <tr><td>VisitEndDate</td><td><cc1:CtlDate ID="dtVisitEndDate" runat="server" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLastpersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改日期</td><td><cc1:CtlDate ID="dtLastDate" runat="server" /></td></tr>
            <tr><td>VisitContent</td><td><cc1:CtlText ID="txtVisitContent" runat="server" /></td></tr>
            <tr><td>拜访结果</td><td><cc1:CtlText ID="txtVisitResult" runat="server" /></td></tr>
            <tr><td>ManagerDiscass</td><td><cc1:CtlText ID="txtManagerDiscass" runat="server" /></td></tr>
            <tr><td>PurposeReasonOfVisit</td><td><cc1:CtlText ID="txtPurposeReasonOfVisit" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
