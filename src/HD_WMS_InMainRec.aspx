<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_InMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>入库单</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>InMainFlowNo: <cc1:CtlText ID="txtInMainFlowNo" runat="server" /></div>
        <cc1:CtlButton ID="btnPhoto" runat="server" Text="Photo" />
        <div>InMainOrder: <cc1:CtlText ID="txtInMainOrder" runat="server" /></div>
        <cc1:CtlButton ID="btnShelve" runat="server" Text="Shelve" />
        <div>InBarCode: <cc1:CtlText ID="txtInBarCode" runat="server" /></div>
        <cc1:CtlButton ID="BtnScan" runat="server" Text="Scan" />
        <div>InCustomerNo: <cc1:CtlMT ID="mtInCustomerNo" runat="server" MTType="7" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
