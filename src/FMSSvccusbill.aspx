<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSSvccusbill" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>报关货物</title>
    <script type="text/javascript" src="FMSFee.js"></script>
    <script type="text/javascript">function calculate() { document.getElementById('nmAmount').value = Math.round(FeeNum('nmUnitPrice') * FeeNum('nmOrderQty') * 100) / 100; }</script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>PO/SO</td><td><cc1:CtlText ID="txtPOSONo" runat="server" /></td><td>物料</td><td><cc1:CtlMT ID="mtMatnrNo" runat="server" MTType="651" /></td></tr>
            <tr><td>货号</td><td><cc1:CtlText ID="txtCargoNo" runat="server" /></td><td>数量</td><td><cc1:CtlNumber ID="nmOrderQty" runat="server" /></td></tr>
            <tr><td>净重</td><td><cc1:CtlNumber ID="nmOrderNetWT" runat="server" /></td><td>体积</td><td><cc1:CtlNumber ID="nmOrderVol" runat="server" /></td></tr>
            <tr><td>包装</td><td><cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></td><td>单位</td><td><cc1:CtlConst ID="ctUnitType" runat="server" ConstType="9001710" /></td></tr>
            <tr><td>币种</td><td><cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="9000603" /></td><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td></tr>
            <tr><td>金额</td><td><cc1:CtlNumber ID="nmAmount" runat="server" /></td><td>实际单价</td><td><cc1:CtlNumber ID="nmRalUnitPrice" runat="server" /></td></tr>
            <tr><td>实际金额</td><td><cc1:CtlNumber ID="nmTolAmount" runat="server" /></td><td>已发数量</td><td><cc1:CtlNumber ID="nmShippedQty" runat="server" /></td></tr>
            <tr><td>UN号</td><td><cc1:CtlText ID="txtUNO" runat="server" /></td><td>危险品类</td><td><cc1:CtlText ID="txtClassNo" runat="server" /></td></tr>
            <tr><td>原产国</td><td><cc1:CtlMT ID="MTOrgCountryNo" runat="server" MTType="1301" /></td><td>DN/SN</td><td><cc1:CtlText ID="txtDNSNNo" runat="server" /></td></tr>
            <tr><td>发票号</td><td><cc1:CtlText ID="txtInvoCode" runat="server" /></td><td>英文品名</td><td><cc1:CtlText ID="txtCargoNameE" runat="server" /></td></tr>
            <tr><td>中文品名</td><td><cc1:CtlText ID="txtCargoName" runat="server" /></td><td>备注</td><td><cc1:CtlText ID="txtGRemarks" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" /></td></tr>
        </table>
    </form>
</body>
</html>
