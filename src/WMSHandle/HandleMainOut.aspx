<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainOut" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>出库</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>出库</h3>
        <div id="WHNo">仓库: <%: strWHNo %></div>
        <ul>
            <li><a id="lnkPGOut" href="<%: strURLBase %>/PG_WMS_OUT.aspx?UID=<%: strUID %>">出库扫描</a></li>
            <li><a id="lnkB2COut" href="B2CScanOut.aspx?UID=<%: strUID %>">电商出库</a></li>
            <li><a id="lnkB2CWeight" href="B2CScanWeight.aspx?UID=<%: strUID %>">称重</a></li>
            <li><a id="lnkBack" href="HandleMainWMS.aspx?UID=<%: strUID %>">返回</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
