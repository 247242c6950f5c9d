<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainIn" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>入库</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>入库</h3>
        <div id="WHNo">仓库: <%: strWHNo %></div>
        <ul>
            <li><a id="lnkPGIn" href="<%: strURLBase %>/PG_WMS_IN.aspx?UID=<%: strUID %>">入库扫描</a></li>
            <li><a id="lnkBack" href="HandleMainWMS.aspx?UID=<%: strUID %>">返回</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
