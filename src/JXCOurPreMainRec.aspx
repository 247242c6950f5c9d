<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSJXCOurPreMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>出库订单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>订单号</td><td><cc1:CtlText ID="txtOutPreMainCode" runat="server" /></td>
                <td>流水号</td><td><cc1:CtlText ID="txtOutPreMainFlowNo" runat="server" /></td></tr>
            <tr><td>出库类型</td><td><cc1:CtlConst ID="ctOutPreMainType" runat="server" ConstType="9001401" /></td>
                <td>订单日期</td><td><cc1:CtlDate ID="dtOutPreMainDate" runat="server" /></td></tr>
            <tr><td>货主</td><td><cc1:CtlMT ID="mtPreOutCustomerNo" runat="server" MTType="7" /></td>
                <td>客户代码</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td></tr>
            <tr><td>客户</td><td colspan="3"><cc1:CtlMT ID="mtPreOutCustomerNo1" runat="server" MTType="7" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlMT ID="mtCustomerContactor" runat="server" /></td>
                <td>电话</td><td><cc1:CtlText ID="txtCustomerTel" runat="server" /></td></tr>
            <tr><td>传真</td><td><cc1:CtlText ID="txtCustomerFax" runat="server" /></td>
                <td>邮箱</td><td><cc1:CtlText ID="txtCustomerEmail" runat="server" /></td></tr>
            <tr><td>购买方</td><td><cc1:CtlMT ID="mtPreBuyerNo" runat="server" MTType="7" /></td>
                <td>仓库</td><td><cc1:CtlMT ID="mtOutWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>订单人</td><td><cc1:CtlMT ID="mtOutPrePersonNo" runat="server" MTType="1" /></td>
                <td>部门</td><td><cc1:CtlMT ID="mtDeparmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>数量</td><td><cc1:CtlNumber ID="nmOutPreMainQuantity" runat="server" /></td>
                <td>金额</td><td><cc1:CtlNumber ID="nmOutPreMainAmount" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td>
                <td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>备注</td><td colspan="3"><cc1:CtlText ID="txtOutPreMainNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
