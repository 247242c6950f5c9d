<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSChkAccountRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>对账单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>业务</td><td><asp:CheckBox ID="ISFMSFlag" runat="server" Text="货代" /> <asp:CheckBox ID="ISWMSFlag" runat="server" Text="仓储" /> <asp:CheckBox ID="ISTMSFlag" runat="server" Text="运输" /></td></tr>
            <tr><td>流水号</td><td><cc1:CtlText ID="txtCheckNoteFlowCode" runat="server" /></td></tr>
            <tr><td>对账单号</td><td><cc1:CtlText ID="txtCheckNoteCode" runat="server" /></td></tr>
            <tr><td>对账对象</td><td><cc1:CtlMT ID="mtChkObject" runat="server" MTType="7" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctChkCurrType" runat="server" ConstType="61" /></td></tr>
            <tr><td>对账单类型</td><td><cc1:CtlConst ID="ctCheckNoteType" runat="server" ConstType="9001812" /></td></tr>
            <tr><td>内部费用</td><td><cc1:CtlConst ID="ctInnerFeeType" runat="server" ConstType="9001813" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlMT ID="mtCheckContactNo" runat="server" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtCheckContactTel" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtCheckContactEmail" runat="server" /></td></tr>
            <tr><td>收付类型</td><td><cc1:CtlConst ID="ctChkCdtDbtType" runat="server" ConstType="9000700" /></td></tr>
            <tr><td>对账金额</td><td><cc1:CtlNumber ID="nmChkTotalAmount" runat="server" Locked="true" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" Locked="true" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtCheckNote" runat="server" /></td></tr>
            <tr><td>海空</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>进出口</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnFishFlag" runat="server" value="完成" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
