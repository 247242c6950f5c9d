<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSInvoiceServiceDetailRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货物运输明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>运输工具种类</td><td><cc1:CtlConst ID="ctTransportType" runat="server" ConstType="9001817" /></td></tr>
            <tr><td>车牌号</td><td><cc1:CtlText ID="txtTransportNumberPlate" runat="server" /></td></tr>
            <tr><td>货物名称</td><td><cc1:CtlText ID="txtFreightTransName" runat="server" /></td></tr>
            <tr><td>起运地</td><td><cc1:CtlMT ID="mtLoadProvinceNo" runat="server" /> <cc1:CtlMT ID="mtLoadCityNo" runat="server" /> <cc1:CtlMT ID="mtLoadAreaNo" runat="server" /></td></tr>
            <tr><td>到达地</td><td><cc1:CtlMT ID="mtDestProvinceNo" runat="server" /> <cc1:CtlMT ID="mtDestCityNo" runat="server" /> <cc1:CtlMT ID="mtDestAreaNo" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
