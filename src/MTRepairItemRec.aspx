<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTRepairItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>维修项目</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>维修项目编号</td><td><cc1:CtlText ID="txtRepairItemNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtRepairItemNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtRepairItemNameE" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>工时</td><td><cc1:CtlNumber ID="nmRepairHour" runat="server" /></td></tr>
            <tr><td>车型</td><td><cc1:CtlConst ID="ctTruckType" runat="server" ConstType="9000502" /></td></tr>
            <tr><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtSectionNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtSectionNameE" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
