<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSFinvoucherRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>核销凭证</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>凭证号</td><td><cc1:CtlText ID="txtVoucherCode" runat="server" /></td><td>凭证类型</td><td><cc1:CtlConst ID="ctVoucherType" runat="server" ConstType="9001805" /></td></tr>
            <tr><td>凭证状态</td><td><cc1:CtlConst ID="ctVoucherStatus" runat="server" ConstType="9001806" /></td><td>财务凭证号</td><td><cc1:CtlText ID="txtSubVoucherCode" runat="server" /></td></tr>
            <tr><td>收付对象</td><td><cc1:CtlMT ID="mtVoucherObjNo" runat="server" MTType="7" /></td><td>银行账户</td><td><cc1:CtlMT ID="mtVoucherBankNo" runat="server" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctVCdtDbtType" runat="server" ConstType="9000700" /></td><td>付款方式</td><td><cc1:CtlConst ID="ctVPayType" runat="server" ConstType="9008606" /></td></tr>
            <tr><td>原币金额</td><td><cc1:CtlNumber ID="txtVInitFeeAmount" runat="server" /></td><td>原币币种</td><td><cc1:CtlConst ID="ctVInitCurrType" runat="server" ConstType="61" /></td></tr>
            <tr><td>汇率</td><td><cc1:CtlNumber ID="nmUSDExchangRate" runat="server" /></td><td>凭证日期</td><td><cc1:CtlDate ID="dtVoucherDate" runat="server" /></td></tr>
            <tr><td>财务类型</td><td><cc1:CtlConst ID="ctVoucherFinType" runat="server" ConstType="9001807" /></td><td>业务类型</td><td><cc1:CtlConst ID="ctVoucherBizType" runat="server" ConstType="9001808" /></td></tr>
            <tr><td>实收付金额</td><td><cc1:CtlNumber ID="nmVPayFeeAmount" runat="server" /></td><td>预收付金额</td><td><cc1:CtlNumber ID="nmPrePayAmount" runat="server" /></td></tr>
            <tr><td>预收</td><td><cc1:CtlNumber ID="nmPrePayAmount1" runat="server" /></td><td>已核销金额</td><td><cc1:CtlNumber ID="nmVOverFeeAmount" runat="server" /></td></tr>
            <tr><td>借方合计</td><td><cc1:CtlNumber ID="nmVPayMakeAmount" runat="server" /></td><td>贷方合计</td><td><cc1:CtlNumber ID="nmVPayMakeCreditAmount" runat="server" /></td></tr>
            <tr><td>借贷差额</td><td><cc1:CtlNumber ID="nmDifference" runat="server" /></td><td>借方</td><td><cc1:CtlNumber ID="nmVPayMakeAmount1" runat="server" /></td></tr>
            <tr><td>贷方</td><td><cc1:CtlNumber ID="txtVPayMakeCreditAmount1" runat="server" /></td><td>汇兑损益</td><td><cc1:CtlNumber ID="nmExchLostAmount" runat="server" /></td></tr>
            <tr><td>银行费用</td><td><cc1:CtlNumber ID="nmVBankFeeAmount" runat="server" /></td><td>银行费用币种</td><td><cc1:CtlConst ID="ctVBankFeeCurrType" runat="server" ConstType="61" /></td></tr>
            <tr><td>结算方式</td><td><cc1:CtlConst ID="ctBalanceType" runat="server" ConstType="9001803" /></td><td>税率</td><td><cc1:CtlConst ID="ctVTaxRate" runat="server" ConstType="9096002" /></td></tr>
            <tr><td>代缴税</td><td><cc1:CtlNumber ID="nmTaxpayment" runat="server" /></td><td>预付余额</td><td><cc1:CtlNumber ID="nmAdvanceBalance" runat="server" /></td></tr>
            <tr><td>已预付</td><td><cc1:CtlNumber ID="nmPrepaidAmount" runat="server" /></td><td>核销号</td><td><cc1:CtlText ID="txtVOverCode" runat="server" /></td></tr>
            <tr><td>销账</td><td><cc1:CtlConst ID="ctVOverFlag" runat="server" ConstType="9001810" /></td><td>销账日期</td><td><cc1:CtlDate ID="dtVOverDate" runat="server" /></td></tr>
            <tr><td>销账人</td><td><cc1:CtlMT ID="mtVOverPersonNo" runat="server" MTType="1" /></td><td>确认</td><td><cc1:CtlConst ID="ctVConfirmFlag" runat="server" ConstType="9001811" /></td></tr>
            <tr><td>确认日期</td><td><cc1:CtlDate ID="dtVConfirmDate" runat="server" /></td><td>确认人</td><td><cc1:CtlMT ID="mtVConfirmPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>归属分公司</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td><td>部门</td><td><cc1:CtlMT ID="mtSessionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>摘要</td><td><cc1:CtlText ID="txtVoucherNote" runat="server" Rows="3" /></td><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnOK" runat="server" value="完成" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
