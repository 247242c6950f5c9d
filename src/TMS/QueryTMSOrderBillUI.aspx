<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.QueryTMSOrderBillUI" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>运单查询</title>
</head>
<body>
    <form id="form1" runat="server">
        <script type="text/javascript">function DoQuery(){var q="OpenID=<%= strOpenID %>";["CarrierNo","MainNo","JCNo","DeliveryPortName","FromDate","ToDate"].forEach(function(n){var e=document.getElementById("mt"+n)||document.getElementById("txt"+n)||document.getElementById("dt"+n);if(e)q+="&"+n+"="+encodeURIComponent(e.value);});var e=document.getElementById("mtNo");if(e)q+="&No="+encodeURIComponent(e.value);location.href="QueryTMSOrderBillResult.aspx?"+q;}</script>
        <table>
            <tr><td>CarrierNo</td><td><cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>MainNo</td><td><cc1:CtlText ID="txtMainNo" runat="server" /></td></tr>
            <tr><td>No</td><td><cc1:CtlMT ID="mtNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>JCNo</td><td><cc1:CtlText ID="txtJCNo" runat="server" /></td></tr>
            <tr><td>DeliveryPortName</td><td><cc1:CtlText ID="txtDeliveryPortName" runat="server" /></td></tr>
            <tr><td>FromDate</td><td><cc1:CtlDate ID="dtFromDate" runat="server" /></td></tr>
            <tr><td>ToDate</td><td><cc1:CtlDate ID="dtToDate" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="btnQuery" runat="server" Text="查询" ClickFunction="DoQuery()" /></div>
    </form>
</body>
</html>
