<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSInvoiceRecl" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发票</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>业务</td><td colspan="3"><asp:CheckBox ID="ISFMSFlag" runat="server" Text="货代" /> <asp:CheckBox ID="ISWMSFlag" runat="server" Text="仓储" /> <asp:CheckBox ID="ISTMSFlag" runat="server" Text="运输" /></td></tr>
            <tr><td>发票流水</td><td><cc1:CtlText ID="txtInvoiceCode" runat="server" Locked="true" /></td><td>发票号</td><td><cc1:CtlText ID="txtAccountCode" runat="server" /></td></tr>
            <tr><td>发票类型</td><td><cc1:CtlConst ID="ctInvoiceType" runat="server" ConstType="9096001" /></td><td>发票状态</td><td><cc1:CtlConst ID="ctStatusInvoiceType" runat="server" ConstType="9008604" /></td></tr>
            <tr><td>发票种类</td><td><cc1:CtlConst ID="ctInvoiceSpecies" runat="server" ConstType="9096006" /></td><td>内部发票</td><td><cc1:CtlConst ID="ctInteriorInvoiceType" runat="server" ConstType="9008604" /></td></tr>
            <tr><td>结算对象</td><td><cc1:CtlMT ID="mtAccountObjectNo" runat="server" MTType="7" /></td><td>发票抬头</td><td><cc1:CtlText ID="txtObjectName" runat="server" /></td></tr>
            <tr><td>仓库</td><td><cc1:CtlMT ID="MTswh" runat="server" MTType="503" /></td><td>开票日期</td><td><cc1:CtlDate ID="dtInvoiceDate" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" Locked="true" /></td><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctCreditDebitType" runat="server" ConstType="9000700" /></td><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></td></tr>
            <tr><td>发票金额</td><td><cc1:CtlNumber ID="nmTotalFeeAmount" runat="server" Locked="true" /></td><td>已销金额</td><td><cc1:CtlNumber ID="nmOverFeeAmount" runat="server" Locked="true" /></td></tr>
            <tr><td>税率</td><td><cc1:CtlConst ID="ctTaxRate" runat="server" ConstType="9096002" /></td><td>合计开票</td><td><cc1:CtlConst ID="ctCumulativesum" runat="server" ConstType="9096008" /></td></tr>
            <tr><td>对账流水</td><td><cc1:CtlText ID="txtChkNoteFlowCode" runat="server" /></td><td>DR号</td><td><cc1:CtlText ID="txtDRCode" runat="server" /></td></tr>
            <tr><td>工作号</td><td><cc1:CtlText ID="txtJOBNO" runat="server" /></td><td>业务员</td><td><cc1:CtlText ID="txtInvoSales" runat="server" /></td></tr>
            <tr><td>税号</td><td><cc1:CtlText ID="txtTaxCode" runat="server" /></td><td>地址电话</td><td><cc1:CtlText ID="txtEMail3" runat="server" /></td></tr>
            <tr><td>开户行</td><td><cc1:CtlText ID="txtRMBBankName" runat="server" /></td><td>账号</td><td><cc1:CtlText ID="txtRMBBankCode" runat="server" /></td></tr>
            <tr><td>船名</td><td><cc1:CtlText ID="txtVessleName" runat="server" /></td><td>航次</td><td><cc1:CtlText ID="txtVoyage" runat="server" /></td></tr>
            <tr><td>开航日期</td><td><cc1:CtlDate ID="dtVoyageDate" runat="server" /></td><td>起运港</td><td><cc1:CtlText ID="txtLoadingPortName" runat="server" /></td></tr>
            <tr><td>目的港</td><td><cc1:CtlText ID="txtDeliveryPortName" runat="server" /></td><td>备注</td><td><cc1:CtlText ID="txtInvoiceNote" runat="server" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtLTPersonNo" runat="server" MTType="1" /></td><td>修改日期</td><td><cc1:CtlDate ID="dtLTDate" runat="server" /></td></tr>
            <tr><td></td><td colspan="3"><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="Btnfrish" runat="server" value="审核" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
