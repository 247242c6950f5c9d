<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TrkTraceOrderBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>订单跟踪</title>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>订单号</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td></tr>
            <tr><td>跟踪状态</td><td><cc1:CtlConst ID="ctCurrOBLStatus" runat="server" ConstType="9001906" /></td></tr>
            <tr><td>跟踪类型</td><td><cc1:CtlConst ID="ctTraceVisType" runat="server" ConstType="9001905" /></td></tr>
            <tr><td>经度</td><td><cc1:CtlNumber ID="nmTrcLongitude" runat="server" /></td></tr>
            <tr><td>纬度</td><td><cc1:CtlNumber ID="nmTrcLatitude" runat="server" /></td></tr>
            <tr><td>地址</td><td><cc1:CtlText ID="txtTraceAddress" runat="server" /></td></tr>
            <tr><td>跟踪日期</td><td><cc1:CtlDate ID="dtShowDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtTraceNote" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /> <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="Button1" runat="server" /> <input type="button" id="BtnNew" runat="server" /></div>
    </form>
</body>
</html>
