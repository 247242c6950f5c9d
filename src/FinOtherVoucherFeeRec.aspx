<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinOtherVoucherFeeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>凭证分录</title>
    <script type="text/javascript" src="FMSFee.js"></script>
    <script type="text/javascript">
        function GetExchRate() { if (FeeEl('ctCurrencyType').value == '0') FeeEl('nmVouExchRate').value = 1; calculate(); }
        function calculate() {
            var v = Math.round(FeeNum('nmFeeAmount') * FeeNum('nmVouExchRate') * 100) / 100, debit = FeeEl('ctCreditDebitType').value == '0';
            FeeEl('nmVouFeeAmount').value = v; FeeEl('nmVouDebitFee').value = debit ? v : 0; FeeEl('nmVouCreditFee').value = debit ? 0 : v;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>摘要</td><td><cc1:CtlText ID="txtFeeNote" runat="server" /></td></tr>
            <tr><td>科目</td><td><cc1:CtlMT ID="mtFinFeeTypeNo" runat="server" MTType="8601" /></td><td>科目名称</td><td><cc1:CtlText ID="txtFeeTypeName" runat="server" /></td></tr>
            <tr><td>借贷</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="3000053" /></td><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td></tr>
            <tr><td>原币金额</td><td><cc1:CtlNumber ID="nmFeeAmount" runat="server" /></td><td>汇率</td><td><cc1:CtlNumber ID="nmVouExchRate" runat="server" /></td></tr>
            <tr><td>本币金额</td><td><cc1:CtlNumber ID="nmVouFeeAmount" runat="server" /></td></tr>
            <tr><td>借方金额</td><td><cc1:CtlNumber ID="nmVouDebitFee" runat="server" /></td><td>贷方金额</td><td><cc1:CtlNumber ID="nmVouCreditFee" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtVouDepartmentNo" runat="server" MTType="400" /></td><td>小组</td><td><cc1:CtlMT ID="mtVouSessionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>人员</td><td><cc1:CtlMT ID="mtVouUserNo" runat="server" MTType="1" /></td><td>利润中心</td><td><cc1:CtlMT ID="mtVouCostCenterNo" runat="server" MTType="402" /></td></tr>
            <tr><td>往来单位</td><td><cc1:CtlMT ID="mtVouObjectNo" runat="server" MTType="7" /></td><td>项目</td><td><cc1:CtlConst ID="ctFinItemProjectType" runat="server" ConstType="7100213" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
        </table>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="G_DialogClose()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
