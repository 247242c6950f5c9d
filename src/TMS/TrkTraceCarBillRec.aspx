<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TrkTraceCarBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>派车单跟踪</title>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>派车单号</td><td><cc1:CtlText ID="txtCarBillFlowNo" runat="server" /></td></tr>
            <tr><td>跟踪状态</td><td><cc1:CtlConst ID="ctCurrCBLStatus" runat="server" ConstType="9001906" /></td></tr>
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
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
