<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTransportRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>派车</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>TruckBillCode</td><td><cc1:CtlText ID="txtTruckBillCode" runat="server" /></td></tr>
            <tr><td>StatusTruckFlag</td><td><cc1:CtlConst ID="ctStatusTruckFlag" runat="server" ConstType="9001702" /></td></tr>
            <tr><td>CargoType</td><td><cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>TransportType</td><td><cc1:CtlConst ID="ctTransportType" runat="server" ConstType="9001705" /></td></tr>
            <tr><td>MasterCode</td><td><cc1:CtlText ID="txtMasterCode" runat="server" /></td></tr>
            <tr><td>BLCode</td><td><cc1:CtlText ID="txtBLCode" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>TrkCustomerNo</td><td><cc1:CtlMT ID="mtTrkCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>LoadingAddress</td><td><cc1:CtlText ID="txtLoadingAddress" runat="server" /></td></tr>
            <tr><td>CusWearHouseNo</td><td><cc1:CtlMT ID="mtCusWearHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>SendingAddress</td><td><cc1:CtlText ID="txtSendingAddress" runat="server" /></td></tr>
            <tr><td>DisPersonNo</td><td><cc1:CtlMT ID="mtDisPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>DisDate</td><td><cc1:CtlDate ID="dtDisDate" runat="server" /></td></tr>
            <tr><td>ProcessFrmDate</td><td><cc1:CtlDate ID="dtProcessFrmDate" runat="server" /></td></tr>
            <tr><td>ProcessToDate</td><td><cc1:CtlDate ID="dtProcessToDate" runat="server" /></td></tr>
            <tr><td>SendBegDate</td><td><cc1:CtlDate ID="dtSendBegDate" runat="server" /></td></tr>
            <tr><td>ActDepDate</td><td><cc1:CtlDate ID="dtActDepDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>TrkQtyCount</td><td><cc1:CtlNumber ID="nmTrkQtyCount" runat="server" /></td></tr>
            <tr><td>CarQtyCount</td><td><cc1:CtlNumber ID="nmCarQtyCount" runat="server" /></td></tr>
            <tr><td>BadQty</td><td><cc1:CtlNumber ID="nmBadQty" runat="server" /></td></tr>
            <tr><td>TrkWeightCount</td><td><cc1:CtlNumber ID="nmTrkWeightCount" runat="server" /></td></tr>
            <tr><td>TrkVolumnCount</td><td><cc1:CtlNumber ID="nmTrkVolumnCount" runat="server" /></td></tr>
            <tr><td>OverFlag</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>TrkLinkMan</td><td><cc1:CtlText ID="txtTrkLinkMan" runat="server" /></td></tr>
            <tr><td>TrkTel</td><td><cc1:CtlText ID="txtTrkTel" runat="server" /></td></tr>
            <tr><td>TrkOPNo</td><td><cc1:CtlMT ID="mtTrkOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OverDate</td><td><cc1:CtlDate ID="dtOverDate" runat="server" /></td></tr>
            <tr><td>Ctlconst7</td><td><cc1:CtlConst ID="Ctlconst7" runat="server" /></td></tr>
            <tr><td>CtlText12</td><td><cc1:CtlText ID="CtlText12" runat="server" /></td></tr>
            <tr><td>TrkSendName</td><td><cc1:CtlText ID="txtTrkSendName" runat="server" /></td></tr>
            <tr><td>WMSNote</td><td><cc1:CtlText ID="txtWMSNote" runat="server" /></td></tr>
            <tr><td>TrkResultDoc</td><td><cc1:CtlText ID="txtTrkResultDoc" runat="server" /></td></tr>
            <tr><td>TruckNote</td><td><cc1:CtlText ID="txtTruckNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
