<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysTreeTruckBillList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>派车单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="9301" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="9300" QueryID="CtlQuery1" />
    </form>
</body>
</html>
