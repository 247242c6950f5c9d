<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSFeeRecCopy" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单费用</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
        </table>
        <h4>应收</h4>
        <cc1:CtlListView ID="ctllistview1" runat="server" FormIndex="8601" />
        <h4>应付</h4>
        <cc1:CtlListView ID="Ctllistview2" runat="server" FormIndex="8602" />
    </form>
</body>
</html>
