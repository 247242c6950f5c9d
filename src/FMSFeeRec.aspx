<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSFeeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用对象</td><td><cc1:CtlMT ID="mtFeeObjectNo" runat="server" MTType="7" /></td><td>费用类型</td><td><cc1:CtlMT ID="mtFeeTypeNo" runat="server" MTType="8600" /></td></tr>
            <tr><td>收付</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></td><td>费用类别</td><td><cc1:CtlConst ID="ctAccountType" runat="server" ConstType="9008600" /></td></tr>
            <tr><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td><td>数量</td><td><cc1:CtlNumber ID="nmUnit" runat="server" /></td></tr>
            <tr><td>金额</td><td><cc1:CtlNumber ID="nmTotalFeeAmount" runat="server" /></td><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td></tr>
            <tr><td>汇率</td><td><cc1:CtlNumber ID="nmExchangeRate" runat="server" /></td><td>税率</td><td><cc1:CtlConst ID="ctTaxRateType" runat="server" ConstType="9096002" /></td></tr>
            <tr><td>内部费用</td><td><cc1:CtlConst ID="ctInnerFeeType" runat="server" ConstType="9008601" /></td><td>对外</td><td><cc1:CtlConst ID="ctExternalAuthority" runat="server" ConstType="9008602" /></td></tr>
            <tr><td>归属分公司</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td><td>成本分公司</td><td><cc1:CtlMT ID="mtCostBranchNo" runat="server" MTType="400" /></td></tr>
            <tr><td>利润中心</td><td><cc1:CtlMT ID="mtCostcenter" runat="server" MTType="402" /></td><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtFeeMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtFeeMakingDate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtOrderFeeNote" runat="server" Rows="3" /></td><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></td></tr>
        </table>
    </form>
</body>
</html>
