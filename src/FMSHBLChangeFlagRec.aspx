<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSHBLChangeFlagRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单标识</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>配载</td><td><cc1:CtlConst ID="ctMatchFlag" runat="server" ConstType="9000105" /></td><td><cc1:CtlDate ID="dtMatchDate" runat="server" /></td><td><cc1:CtlMT ID="mtMatchPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>订舱</td><td><cc1:CtlConst ID="ctReservationFlag" runat="server" ConstType="9000105" /></td><td><cc1:CtlDate ID="dtReservationDate" runat="server" /></td><td><cc1:CtlText ID="txtReservationPersonName" runat="server" /></td></tr>
            <tr><td>财务</td><td><cc1:CtlConst ID="ctFinFlag" runat="server" ConstType="9000105" /></td><td><cc1:CtlDate ID="dtFinDate" runat="server" /></td><td><cc1:CtlMT ID="mtFinPerNo" runat="server" MTType="1" /></td></tr>
        </table>
    </form>
</body>
</html>
