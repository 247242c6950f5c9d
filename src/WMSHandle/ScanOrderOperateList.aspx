<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanOrderOperateList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>订单操作</title>
</head>
<body>
    <form id="Form1" runat="server">
        订单号<cc1:CtlText ID="txtOrderBillCode" runat="server" />
        <cc1:CtlListHTML ID="Ctllistview1" runat="server" FormIndex="21001" />
    </form>
</body>
</html>
