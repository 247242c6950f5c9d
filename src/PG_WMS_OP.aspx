<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.PG_WMS_OP" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>库内操作</title>
</head>
<body>
    <form id="Form1" runat="server">
        <h3>库内操作</h3>
        <div id="WHNo">仓库: <%: strWHNo %></div>
    </form>
    <script type="text/javascript">var strURLBase = '<%= HttpUtility.JavaScriptStringEncode(strURLBase) %>', strUID = '<%= HttpUtility.JavaScriptStringEncode(strUID) %>', lLoginType = <%= lLoginType %>;</script>
</body>
</html>
