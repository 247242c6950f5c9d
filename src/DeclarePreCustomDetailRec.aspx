<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.DeclarePreCustomDetailRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>预报关明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>物料</label> <cc1:CtlMT ID="mtMaterialNo" runat="server" MTType="651" /></div>
        <div><label>物料编码</label> <cc1:CtlText ID="txtMaterialCode" runat="server" /></div>
        <div><label>数量</label> <cc1:CtlNumber ID="nmOrderQty" runat="server" /></div>
        <div><label>包装</label> <cc1:CtlMT ID="mtPackageNo" runat="server" MTType="1302" /></div>
        <div><label>单价</label> <cc1:CtlNumber ID="nmUnitPrice" runat="server" /></div>
        <div><label>币种</label> <cc1:CtlConst ID="ctCurrencyType" runat="server" ConstType="61" /></div>
        <div><label>金额</label> <cc1:CtlNumber ID="nmAmount" runat="server" /></div>
        <div><label>净重</label> <cc1:CtlNumber ID="nmOrderNetWT" runat="server" /></div>
        <div><label>原产国</label> <cc1:CtlMT ID="mtCountryOfOrigin" runat="server" MTType="1301" /></div>
        <div><label>单位</label> <cc1:CtlConst ID="ctUnitType" runat="server" /></div>
        <div><label>发票号</label> <cc1:CtlText ID="txtInvoiceCode" runat="server" /></div>
        <div><label>随附单证</label> <cc1:CtlText ID="txtAttDocument" runat="server" /></div>
        <div><label>工厂提货</label> <cc1:CtlText ID="txtFactoryPickUp" runat="server" /></div>
        <div><label>英文品名</label> <cc1:CtlText ID="txtMaterialNameE" runat="server" /></div>
        <div><label>中文品名</label> <cc1:CtlText ID="txtMaterialNameC" runat="server" /></div>
        <div><label>备注</label> <cc1:CtlText ID="txtNote" runat="server" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
