<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HD_WMS_OutPreMainRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>出库预约单</title>
</head>
<body>
    <form id="form1" runat="server">
        <div>OutPreMainFlowNo: <cc1:CtlText ID="txtOutPreMainFlowNo" runat="server" /></div>
        <cc1:CtlButton ID="btnPhoto" runat="server" Text="Photo" />
        <div>CustomerCode: <cc1:CtlText ID="txtCustomerCode" runat="server" /></div>
        <cc1:CtlButton ID="BtnChklt" runat="server" Text="Chklt" />
        <div>OutPreBarCode: <cc1:CtlText ID="txtOutPreBarCode" runat="server" /></div>
        <cc1:CtlButton ID="CtlButton2" runat="server" Text="Button2" />
        <div>PreOutCustomerNo: <cc1:CtlMT ID="mtPreOutCustomerNo" runat="server" MTType="7" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
    <script type="text/javascript">var strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
