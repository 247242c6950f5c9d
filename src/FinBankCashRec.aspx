<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinBankCashRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>银行流水</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>流水单号</td><td><cc1:CtlText ID="txtBankCashCode" runat="server" /></td></tr>
            <tr><td>收付对象</td><td><cc1:CtlMT ID="mtCdtDbtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>对象名称</td><td><cc1:CtlText ID="txtCdtDbtObjectName" runat="server" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctCdtDbtType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>银行账户</td><td><cc1:CtlMT ID="mtBankNo" runat="server" /></td></tr>
            <tr><td>账户类型</td><td><cc1:CtlConst ID="ctBankType" runat="server" ConstType="9001801" /></td></tr>
            <tr><td>来源</td><td><cc1:CtlConst ID="ctFrmType" runat="server" ConstType="9001802" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>流水日期</td><td><cc1:CtlDate ID="dtBankDate" runat="server" /></td></tr>
            <tr><td>结算方式</td><td><cc1:CtlConst ID="ctSettledType" runat="server" ConstType="9001803" /></td></tr>
            <tr><td>银行单号</td><td><cc1:CtlText ID="txtBankNumber" runat="server" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctBankCurrency" runat="server" ConstType="61" /></td></tr>
            <tr><td>金额</td><td><cc1:CtlNumber ID="nmBankAmount" runat="server" /></td></tr>
            <tr><td>已核销金额</td><td><cc1:CtlNumber ID="nmOverFeeAmount" runat="server" /></td></tr>
            <tr><td>凭证号</td><td><cc1:CtlText ID="txtSubVoucherCode" runat="server" /></td></tr>
            <tr><td>起始日期</td><td><cc1:CtlDate ID="dtBegindate" runat="server" /></td></tr>
            <tr><td>生效</td><td><cc1:CtlConst ID="ctEffectFlag" runat="server" ConstType="9001804" /></td></tr>
            <tr><td>银行备注</td><td><cc1:CtlText ID="txtBankRemark" runat="server" /></td></tr>
            <tr><td>核销备注</td><td><cc1:CtlText ID="txtAccountRemark" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
