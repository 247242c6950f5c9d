<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSFreightRecord" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货运记录</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div id="lok"><%= lok %></div><div id="strMsg"><%= strMsg %></div>
        <table>
            <tr><td>GoodsTrafficRecordCode</td><td><cc1:CtlText ID="txtGoodsTrafficRecordCode" runat="server" /></td></tr>
            <tr><td>GoodsTrafficRecordUnit</td><td><cc1:CtlText ID="txtGoodsTrafficRecordUnit" runat="server" /></td></tr>
            <tr><td>GoodsTrafficRecordPersonNo</td><td><cc1:CtlMT ID="mtGoodsTrafficRecordPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>GoodsTrafficRecordDate</td><td><cc1:CtlDate ID="dtGoodsTrafficRecordDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
