<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.PG_FMS_ALL" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货代</title>
</head>
<body>
    <form id="Form1" runat="server">
        <h3>货代</h3>
        <ul>
            <li><a id="lnkOperate" href="WMSHandle/ScanOrderOperateList.aspx?UID=<%: strUID %>">订单操作</a></li>
            <li><a id="lnkDriver" href="WMSHandle/ScanDriverOPList.aspx?UID=<%: strUID %>">司机作业</a></li>
            <li><a id="lnkAttitude" href="WMSHandle/ScanAttitudeList.aspx?UID=<%: strUID %>">服务评价</a></li>
            <li><a id="lnkMsg" href="WMSHandle/ScanMsgRecvList.aspx?UID=<%: strUID %>">收到的消息</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
