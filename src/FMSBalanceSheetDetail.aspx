<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSBalanceSheetDetail" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>科目余额明细表</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
        </table>
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="8605" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
