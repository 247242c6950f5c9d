<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTFeeGroupWMS" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用组</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用组编号</td><td><cc1:CtlText ID="txtMainNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtSubNo" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>费用组名称</td><td><cc1:CtlText ID="txtMainName" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtSubName" runat="server" /></td></tr>
            <tr><td>费用组类型</td><td><cc1:CtlConst ID="ctFeeGroupType" runat="server" /></td></tr>
            <tr><td>内部类型</td><td><cc1:CtlConst ID="ctInnerType" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>代理</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" MTType="7" /></td></tr>
            <tr><td>线路</td><td><cc1:CtlMT ID="mtLinerNo" runat="server" /></td></tr>
            <tr><td>交货港</td><td><cc1:CtlMT ID="mtDeliveryPortNo" runat="server" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td></tr>
            <tr><td>对象类型</td><td><cc1:CtlConst ID="ctFeeGroupObjType" runat="server" ConstType="9000701" /></td></tr>
            <tr><td>空海运</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" /></td></tr>
            <tr><td>进出口</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>级别</td><td><cc1:CtlConst ID="ctSubLevel" runat="server" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlNumber ID="nmSubLevel" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>科室</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" /></td></tr>
            <tr><td>班组</td><td><cc1:CtlMT ID="mtClassNo" runat="server" /></td></tr>
            <tr><td>开始日期</td><td><cc1:CtlDate ID="dtBeginDate" runat="server" /></td></tr>
            <tr><td>结束日期</td><td><cc1:CtlDate ID="dtOverDate" runat="server" /></td></tr>
            <tr><td>制订人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制订日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
