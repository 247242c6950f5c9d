<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SVCUpdTaxAmountRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改税额</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>税率</label> <cc1:CtlConst ID="ctTaxRateType" runat="server" ConstType="9000803" /></div>
        <div><label>费用金额</label> <cc1:CtlNumber ID="nmTotalFeeAmount" runat="server" /></div>
        <div><label>税额</label> <cc1:CtlNumber ID="nmTaxAmount" runat="server" /></div>
        <div><label>税后金额</label> <cc1:CtlNumber ID="nmTotalTaxAmount" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
