<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTTsInputFeeWMS" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用类型</td><td><cc1:CtlMT ID="mtFeeTypeNo" runat="server" /></td></tr>
            <tr><td>费用类别</td><td><cc1:CtlConst ID="ctInputFeeType" runat="server" /></td></tr>
            <tr><td>收费对象类型</td><td><cc1:CtlConst ID="ctFeeObjectType" runat="server" /></td></tr>
            <tr><td>结算对象</td><td><cc1:CtlMT ID="mtDefObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>收付</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>账目类型</td><td><cc1:CtlConst ID="ctAccountType" runat="server" /></td></tr>
            <tr><td>付款方式</td><td><cc1:CtlConst ID="ctFeePayType" runat="server" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td></tr>
            <tr><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td></tr>
            <tr><td>到付单价</td><td><cc1:CtlNumber ID="nmUnitPriceCC" runat="server" /></td></tr>
            <tr><td>单位</td><td><cc1:CtlConst ID="ctUnitType" runat="server" ConstType="9000702" /></td></tr>
            <tr><td>单位2</td><td><cc1:CtlConst ID="ctUnitType1" runat="server" ConstType="9000702" /></td></tr>
            <tr><td>最低收费</td><td><cc1:CtlNumber ID="nmMinFee" runat="server" /></td></tr>
            <tr><td>折扣</td><td><cc1:CtlNumber ID="nmDiscount" runat="server" /></td></tr>
            <tr><td>税率</td><td><cc1:CtlConst ID="ctTaxAmount" runat="server" /></td></tr>
            <tr><td>车型</td><td><cc1:CtlConst ID="ctCarType" runat="server" /></td></tr>
            <tr><td>起始天数</td><td><cc1:CtlNumber ID="nmStkFromDayCount" runat="server" /></td></tr>
            <tr><td>截止天数</td><td><cc1:CtlNumber ID="nmStkToDayCount" runat="server" /></td></tr>
            <tr><td>利润中心</td><td><cc1:CtlMT ID="mtProfitCenterNo" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>计费规则</td><td><cc1:CtlText ID="txtFeeRule" runat="server" Rows="3" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" /> <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></td></tr>
        </table>
    </form>
</body>
</html>
