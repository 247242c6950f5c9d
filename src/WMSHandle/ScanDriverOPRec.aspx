<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanDriverOPRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>司机作业</title>
</head>
<body>
    <form id="Form1" runat="server">
        <asp:HyperLink ID="HyperLink1" runat="server" />
        订单号<cc1:CtlText ID="txtOrderBillCode" runat="server" />
        状态<cc1:CtlConst ID="ctBillStatus" runat="server" />
        作业<cc1:CtlText ID="txtWorkCode" runat="server" />
        联系人<cc1:CtlText ID="txtPrcContact" runat="server" />
        电话<cc1:CtlText ID="txtPrcTel" runat="server" />
        地址<cc1:CtlText ID="txtPrcAddr" runat="server" />
        调度说明<cc1:CtlText ID="txtScheduleNote" runat="server" />
        到达<cc1:CtlDate ID="dtArriveDate" runat="server" ShowTime="true" />
        子作业<cc1:CtlText ID="txtSubWorkCode" runat="server" />
        到达说明<cc1:CtlText ID="txtArriveNote" runat="server" />
        <asp:ImageButton ID="ImageButton1" runat="server" AlternateText="到达" />
        开始<cc1:CtlDate ID="dtBeginDate" runat="server" ShowTime="true" />
        说明<cc1:CtlText ID="txtProcessNote" runat="server" />
        <asp:ImageButton ID="ImageButton2" runat="server" AlternateText="开始" />
        完成<cc1:CtlDate ID="dtOverDate" runat="server" ShowTime="true" />
        完成说明<cc1:CtlText ID="txtOverNote" runat="server" />
        <asp:ImageButton ID="ImageButton3" runat="server" AlternateText="完成" />
        <% if (bSaveOK) { %><div id="SaveOK">保存成功</div><% } %>
    </form>
</body>
</html>
