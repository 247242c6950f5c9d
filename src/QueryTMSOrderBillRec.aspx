<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.QueryTMSOrderBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>入库单查询</title>
</head>
<body>
    <form id="form1" runat="server">
        <cc1:CtlButton ID="btnPhoto" runat="server" />
        <div>InMainFlowNo: <cc1:CtlText ID="txtInMainFlowNo" runat="server" /></div>
        <div>InCustomerNo: <cc1:CtlMT ID="mtInCustomerNo" runat="server" MTType="7" /></div>
        <div>InMainOrder: <cc1:CtlText ID="txtInMainOrder" runat="server" /></div>
        <div>InBarCode: <cc1:CtlText ID="txtInBarCode" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
