<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_OBLInRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>进仓单</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>OrderBillCode: <cc1:CtlText ID="txtOrderBillCode" runat="server" /></div>
        <cc1:CtlButton ID="btnPhoto" runat="server" />
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>MBarCode: <cc1:CtlText ID="txtMBarCode" runat="server" /></div>
        <cc1:CtlButton ID="CtlButton1" runat="server" />
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>SubOrderBillCode: <cc1:CtlText ID="txtSubOrderBillCode" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
