<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanOrderProcess" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>运单跟踪</title>
</head>
<body>
    <form id="Form1" runat="server">
        订单号<cc1:CtlText ID="txtOrderBillCode" runat="server" />
        发货<cc1:CtlDate ID="dtShippingDate" runat="server" />
        客户<cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" />
        到达<cc1:CtlDate ID="dtArriveDate" runat="server" ShowTime="true" />
        件数<cc1:CtlNumber ID="nmTrkQtyCount" runat="server" />
        城市<cc1:CtlMT ID="mtDeliveryCityNo" runat="server" />
        区域<cc1:CtlMT ID="mtDeliveryAreaNo" runat="server" />
        目的地<cc1:CtlText ID="txtDeliveryDestination" runat="server" />
        结果<cc1:CtlConst ID="ctTransferResult" runat="server" />
        结果日期<cc1:CtlDate ID="dtTrkResultDate" runat="server" />
        结果说明<cc1:CtlText ID="txtTrkResultNote" runat="server" />
        <cc1:CtlListHTML ID="Ctllistview1" runat="server" FormIndex="21000" />
    </form>
</body>
</html>
