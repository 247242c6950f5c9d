<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JXCInMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>入库单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>入库单号</td><td><cc1:CtlText ID="txtInMainCode" runat="server" /></td>
                <td>流水号</td><td><cc1:CtlText ID="txtInMainFlowNo" runat="server" /></td></tr>
            <tr><td>入库类型</td><td><cc1:CtlConst ID="ctInMainType" runat="server" ConstType="9001400" /></td>
                <td>入库日期</td><td><cc1:CtlDate ID="dtInMainDate" runat="server" /></td></tr>
            <tr><td>货主</td><td><cc1:CtlMT ID="mtInCustomerNo" runat="server" MTType="7" /></td>
                <td>客户代码</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td></tr>
            <tr><td>客户</td><td colspan="3"><cc1:CtlMT ID="mtInCustomerNo1" runat="server" MTType="7" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlMT ID="mtCustomerContactor" runat="server" /></td>
                <td>电话</td><td><cc1:CtlText ID="txtCustomerTel" runat="server" /></td></tr>
            <tr><td>传真</td><td><cc1:CtlText ID="txtCustomerFax" runat="server" /></td>
                <td>邮箱</td><td><cc1:CtlText ID="txtCustomerEmail" runat="server" /></td></tr>
            <tr><td>供应商</td><td><cc1:CtlMT ID="mtVenderNo" runat="server" MTType="7" /></td>
                <td>仓库</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>入库人</td><td><cc1:CtlMT ID="mtInPersonNo" runat="server" MTType="1" /></td>
                <td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>数量</td><td><cc1:CtlNumber ID="nmInMainQty" runat="server" /></td>
                <td>金额</td><td><cc1:CtlNumber ID="nmInMainAmount" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td>
                <td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>备注</td><td colspan="3"><cc1:CtlText ID="txtInMainNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
