<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSEDIReserveFactory" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>工厂预约</title>
</head>
<body>
    <form id="Form1" runat="server">
        <% if (m_bTitle) { %><h3>工厂预约 <%: strFactory %> <%: strCustomerName %> <%: strCustomerCode %> <%: strPeriodTime %></h3><% } %>
        <table>
            <tr><td colspan="2"><cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="15001" /></td></tr>
            <tr><td colspan="2"><cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="15001" QueryID="CtlQuery1" /></td></tr>
        </table>
    </form>
</body>
</html>
