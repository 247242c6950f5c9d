<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSVoyageNewsRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>航程信息</title>
    <script type="text/javascript">
        function G_DialogClose(r) { if (window.opener) window.close(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>OrderBillID</td><td><cc1:CtlText ID="txtOrderBillID" runat="server" /></td></tr>
            <tr><td>VessleName</td><td><cc1:CtlText ID="txtVessleName" runat="server" /></td></tr>
            <tr><td>VoyageNumber</td><td><cc1:CtlText ID="txtVoyageNumber" runat="server" /></td></tr>
            <tr><td>VoyageSituation</td><td><cc1:CtlConst ID="CtVoyageSituation" runat="server" ConstType="9008703" /></td></tr>
            <tr><td>ArriveDate</td><td><cc1:CtlDate ID="dtArriveDate" runat="server" /></td></tr>
            <tr><td>VoyageType</td><td><cc1:CtlConst ID="ctVoyageType" runat="server" ConstType="9008702" /></td></tr>
            <tr><td>LatestPersonNo</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>LoadingPortNo</td><td><cc1:CtlMT ID="mtLoadingPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>DeliveryPortNo</td><td><cc1:CtlMT ID="mtDeliveryPortNo" runat="server" MTType="1702" /></td></tr>
            <tr><td>LatestDate</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td>VoyageNote</td><td><cc1:CtlText ID="txtVoyageNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
