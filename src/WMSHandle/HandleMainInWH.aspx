<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainInWH" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>库内作业</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>库内作业</h3>
        <ul>
            <li><a id="lnkPGOP" href="../PG_WMS_OP.aspx?UID=<%: strUID %>">库内操作</a></li>
            <li><a id="lnkPGQry" href="../PG_WMS_QRY.aspx?UID=<%: strUID %>">库存查询</a></li>
            <li><a id="lnkBack" href="HandleMainWMS.aspx?UID=<%: strUID %>">返回</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
