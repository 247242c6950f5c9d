<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarBillReceipt" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>回单登记</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>回单号</td><td><cc1:CtlText ID="txtReceiptCode" runat="server" /></td></tr>
            <tr><td>回单人</td><td><cc1:CtlMT ID="mtReceiptPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>回单日期</td><td><cc1:CtlDate ID="dtReceiptDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtReceiptNote" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
