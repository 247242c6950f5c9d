<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSFeeProfit" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>运输费用利润</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td colspan="2"><cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="15002" /></td></tr>
            <tr><td colspan="2"><cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" /></td></tr>
        </table>
    </form>
</body>
</html>
