<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTransportSeaRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>海运派车</title>
    <script type="text/javascript">
        function G_DialogClose(r) { if (window.opener) window.close(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>TruckBillCode</td><td><cc1:CtlText ID="txtTruckBillCode" runat="server" /></td></tr>
            <tr><td>MasterCode</td><td><cc1:CtlText ID="txtMasterCode" runat="server" /></td></tr>
            <tr><td>StatusTruckFlag</td><td><cc1:CtlConst ID="ctStatusTruckFlag" runat="server" ConstType="9001702" /></td></tr>
            <tr><td>CargoType</td><td><cc1:CtlConst ID="ctCargoType" runat="server" ConstType="9001706" /></td></tr>
            <tr><td>TransportType</td><td><cc1:CtlConst ID="ctTransportType" runat="server" ConstType="9001705" /></td></tr>
            <tr><td>TruckCarType</td><td><cc1:CtlConst ID="ctTruckCarType" runat="server" ConstType="9000502" /></td></tr>
            <tr><td>RetCompanyNo</td><td><cc1:CtlMT ID="mtRetCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>DRcode</td><td><cc1:CtlText ID="txtDRcode" runat="server" /></td></tr>
            <tr><td>CusBLCode</td><td><cc1:CtlText ID="txtCusBLCode" runat="server" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>BLCode</td><td><cc1:CtlText ID="txtBLCode" runat="server" /></td></tr>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>TruckCompanyNo</td><td><cc1:CtlMT ID="mtTruckCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>TrkCustomerNo</td><td><cc1:CtlMT ID="mtTrkCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>TruckCode</td><td><cc1:CtlText ID="txtTruckCode" runat="server" /></td></tr>
            <tr><td>TruckDriverName</td><td><cc1:CtlText ID="txtTruckDriverName" runat="server" /></td></tr>
            <tr><td>TruckCompanyTel</td><td><cc1:CtlText ID="txtTruckCompanyTel" runat="server" /></td></tr>
            <tr><td>TruckCompanyFax</td><td><cc1:CtlText ID="txtTruckCompanyFax" runat="server" /></td></tr>
            <tr><td>TruckCompanyEmail</td><td><cc1:CtlText ID="txtTruckCompanyEmail" runat="server" /></td></tr>
            <tr><td>GettingAddress</td><td><cc1:CtlText ID="txtGettingAddress" runat="server" /></td></tr>
            <tr><td>SendingAddress</td><td><cc1:CtlText ID="txtSendingAddress" runat="server" /></td></tr>
            <tr><td>LoadCompanyNo</td><td><cc1:CtlMT ID="mtLoadCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>TrkLinkMan</td><td><cc1:CtlText ID="txtTrkLinkMan" runat="server" /></td></tr>
            <tr><td>TrkTel</td><td><cc1:CtlText ID="txtTrkTel" runat="server" /></td></tr>
            <tr><td>ProcessFrmDate</td><td><cc1:CtlDate ID="dtProcessFrmDate" runat="server" /></td></tr>
            <tr><td>ProcessToDate</td><td><cc1:CtlDate ID="dtProcessToDate" runat="server" /></td></tr>
            <tr><td>TrkResultDate</td><td><cc1:CtlDate ID="dtTrkResultDate" runat="server" /></td></tr>
            <tr><td>UnloadingType</td><td><cc1:CtlConst ID="ctUnloadingType" runat="server" ConstType="9008715" /></td></tr>
            <tr><td>AllContainerChar</td><td><cc1:CtlText ID="txtAllContainerChar" runat="server" /></td></tr>
            <tr><td>TrkWeightCount</td><td><cc1:CtlNumber ID="nmTrkWeightCount" runat="server" /></td></tr>
            <tr><td>TrkQtyCount</td><td><cc1:CtlNumber ID="nmTrkQtyCount" runat="server" /></td></tr>
            <tr><td>TrkVolumnCount</td><td><cc1:CtlNumber ID="nmTrkVolumnCount" runat="server" /></td></tr>
            <tr><td>OilCount</td><td><cc1:CtlNumber ID="nmOilCount" runat="server" /></td></tr>
            <tr><td>CargoAddress</td><td><cc1:CtlText ID="txtCargoAddress" runat="server" /></td></tr>
            <tr><td>TruckNote</td><td><cc1:CtlText ID="txtTruckNote" runat="server" /></td></tr>
            <tr><td>LoadingAddress</td><td><cc1:CtlText ID="txtLoadingAddress" runat="server" /></td></tr>
            <tr><td>LinkTel2</td><td><cc1:CtlText ID="txtLinkTel2" runat="server" /></td></tr>
            <tr><td>LinkFax2</td><td><cc1:CtlText ID="txtLinkFax2" runat="server" /></td></tr>
            <tr><td>ReturnAddress</td><td><cc1:CtlText ID="txtReturnAddress" runat="server" /></td></tr>
            <tr><td>LinkMail2</td><td><cc1:CtlText ID="txtLinkMail2" runat="server" /></td></tr>
            <tr><td>SendCompanyNo</td><td><cc1:CtlMT ID="mtSendCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>ReturnCompanyNo</td><td><cc1:CtlMT ID="mtReturnCompanyNo" runat="server" MTType="7" /></td></tr>
            <tr><td>LinkManNo3</td><td><cc1:CtlMT ID="mtLinkManNo3" runat="server" MTType="1" /></td></tr>
            <tr><td>LinkTel3</td><td><cc1:CtlText ID="txtLinkTel3" runat="server" /></td></tr>
            <tr><td>LinkFax3</td><td><cc1:CtlText ID="txtLinkFax3" runat="server" /></td></tr>
            <tr><td>LinkMail3</td><td><cc1:CtlText ID="txtLinkMail3" runat="server" /></td></tr>
            <tr><td>DisPersonNo</td><td><cc1:CtlMT ID="mtDisPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>DisDate</td><td><cc1:CtlDate ID="dtDisDate" runat="server" /></td></tr>
            <tr><td>LoadBegDate</td><td><cc1:CtlDate ID="dtLoadBegDate" runat="server" /></td></tr>
            <tr><td>ActDepDate</td><td><cc1:CtlDate ID="dtActDepDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>OverFlag</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>TrkOPNo</td><td><cc1:CtlMT ID="mtTrkOPNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OverDate</td><td><cc1:CtlDate ID="dtOverDate" runat="server" /></td></tr>
            <tr><td>TrkSendName</td><td><cc1:CtlText ID="txtTrkSendName" runat="server" /></td></tr>
            <tr><td>CtlText28</td><td><cc1:CtlText ID="CtlText28" runat="server" /></td></tr>
            <tr><td>TrkResultDoc</td><td><cc1:CtlText ID="txtTrkResultDoc" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnPrint" runat="server" Text="打印" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
