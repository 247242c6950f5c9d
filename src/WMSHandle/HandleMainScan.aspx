<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainScan" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>扫描复核</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>扫描复核</h3>
        <ul>
            <li><a id="lnkCheck" href="B2CScanCheck.aspx?UID=<%: strUID %>">复核</a></li>
            <li><a id="lnkMatch" href="B2CScanChkMatch.aspx?UID=<%: strUID %>">匹配复核</a></li>
            <li><a id="lnkSingle" href="B2CScanChkSingle.aspx?UID=<%: strUID %>">单件复核</a></li>
            <li><a id="lnkSub" href="B2CScanChkSub.aspx?UID=<%: strUID %>">分单复核</a></li>
            <li><a id="lnkBack" href="HandleMainWMS.aspx?UID=<%: strUID %>">返回</a></li>
        </ul>
    </form>
    <script type="text/javascript">var lLoginType = <%= lLoginType %>;</script>
</body>
</html>
