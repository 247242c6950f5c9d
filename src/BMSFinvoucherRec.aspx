<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSFinvoucherRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>收款凭证</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>业务</td><td><asp:CheckBox ID="ISFMSFlag" runat="server" Text="货代" /> <asp:CheckBox ID="ISWMSFlag" runat="server" Text="仓储" /> <asp:CheckBox ID="ISTMSFlag" runat="server" Text="运输" /></td></tr>
            <tr><td>凭证号</td><td><cc1:CtlText ID="txtVoucherCode" runat="server" /></td></tr>
            <tr><td>凭证类型</td><td><cc1:CtlConst ID="ctVoucherType" runat="server" ConstType="9001805" /></td></tr>
            <tr><td>凭证状态</td><td><cc1:CtlConst ID="ctVoucherStatus" runat="server" ConstType="9001806" /></td></tr>
            <tr><td>财务凭证号</td><td><cc1:CtlText ID="txtSubVoucherCode" runat="server" /></td></tr>
            <tr><td>收付对象</td><td><cc1:CtlMT ID="mtVoucherObjNo" runat="server" MTType="7" /></td></tr>
            <tr><td>银行账户</td><td><cc1:CtlMT ID="mtVoucherBankNo" runat="server" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctVCdtDbtType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>原币金额</td><td><cc1:CtlNumber ID="txtVInitFeeAmount" runat="server" /></td></tr>
            <tr><td>原币币种</td><td><cc1:CtlConst ID="ctVInitCurrType" runat="server" ConstType="61" /></td></tr>
            <tr><td>汇率</td><td><cc1:CtlNumber ID="nmUSDExchangRate" runat="server" /></td></tr>
            <tr><td>财务类型</td><td><cc1:CtlConst ID="ctVoucherFinType" runat="server" ConstType="9001807" /></td></tr>
            <tr><td>实收金额</td><td><cc1:CtlNumber ID="nmVPayFeeAmount" runat="server" /></td></tr>
            <tr><td>业务类型</td><td><cc1:CtlConst ID="ctVoucherBizType" runat="server" ConstType="9001808" /></td></tr>
            <tr><td>预收金额</td><td><cc1:CtlNumber ID="nmPrePayAmount1" runat="server" /></td></tr>
            <tr><td>已核销金额</td><td><cc1:CtlNumber ID="nmVOverFeeAmount" runat="server" /></td></tr>
            <tr><td>应收金额</td><td><cc1:CtlNumber ID="nmVPayMakeAmount1" runat="server" /></td></tr>
            <tr><td>应付金额</td><td><cc1:CtlNumber ID="txtVPayMakeCreditAmount1" runat="server" /></td></tr>
            <tr><td>银行费用</td><td><cc1:CtlNumber ID="nmVBankFeeAmount" runat="server" /></td></tr>
            <tr><td>银行费用币种</td><td><cc1:CtlConst ID="ctVBankFeeCurrType" runat="server" ConstType="61" /></td></tr>
            <tr><td>凭证日期</td><td><cc1:CtlDate ID="dtVoucherDate" runat="server" /></td></tr>
            <tr><td>结算方式</td><td><cc1:CtlConst ID="ctBalanceType" runat="server" ConstType="9001803" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSessionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>税率</td><td><cc1:CtlConst ID="ctVTaxRate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtVoucherNote" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>核销号</td><td><cc1:CtlText ID="txtVOverCode" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnOK" runat="server" value="完成" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
