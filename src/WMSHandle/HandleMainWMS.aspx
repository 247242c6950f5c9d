<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainWMS" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>仓储作业</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>仓储作业</h3>
        <ul>
            <li><a id="lnkIn" href="<%: strUrlBase %>/WMSHandle/HandleMainIn.aspx?UID=<%: strUID %>">入库</a></li>
            <li><a id="lnkOut" href="<%: strUrlBase %>/WMSHandle/HandleMainOut.aspx?UID=<%: strUID %>">出库</a></li>
            <li><a id="lnkInWH" href="<%: strUrlBase %>/WMSHandle/HandleMainInWH.aspx?UID=<%: strUID %>">库内作业</a></li>
            <li><a id="lnkScan" href="<%: strUrlBase %>/WMSHandle/HandleMainScan.aspx?UID=<%: strUID %>">扫描复核</a></li>
            <li><a id="lnkTMS" href="<%: strUrlBase %>/WMSHandle/HandleMainTMS.aspx?UID=<%: strUID %>">运输</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
