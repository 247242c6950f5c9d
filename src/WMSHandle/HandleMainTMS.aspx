<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainTMS" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>运输</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>运输</h3>
        <ul>
            <li><a id="lnkMsg" href="<%: strUrlBase %>/WMSHandle/ScanMsgRecvList.aspx?UID=<%: strUID %>">消息</a></li>
            <li><a id="lnkProcess" href="<%: strUrlBase %>/WMSHandle/ScanOrderProcess.aspx?UID=<%: strUID %>">运单跟踪</a></li>
            <li><a id="lnkDriverOP" href="<%: strUrlBase %>/WMSHandle/ScanDriverOPList.aspx?UID=<%: strUID %>">司机操作</a></li>
            <li><a id="lnkBack" href="HandleMainWMS.aspx?UID=<%: strUID %>">返回</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
