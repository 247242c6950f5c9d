<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSEDIAppointment" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆预约</title>
    <script type="text/javascript">
        // 车辆预约：到工厂预约页选择时段
        function DoReserveCarBill() { window.open('TMSEDIReserveFactory.aspx?TrkCarBillID=' + encodeURIComponent('<%= strMyTrkCarBillID %>'), '_blank'); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <% if (m_bTitle) { %><h3>车辆预约</h3><% } %>
        <cc1:CtlQuery ID="CtlQuery1" runat="server" />
        <table>
            <tr><td>预约日期</td><td><cc1:CtlDate ID="dtCarActArrDate" runat="server" /></td><td><input type="submit" id="BtnQuery" name="BtnQuery" value="查询" /></td></tr>
        </table>
        <div id="strErrorMessage" style="color:red"><%= strErrorMessage %></div>
        <cc1:CtlListViewMy ID="Ctllistview2" runat="server" />
    </form>
</body>
</html>
