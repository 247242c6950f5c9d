<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysFormSetQry" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>查询设置</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table class="setup-table">
            <tr><th>显示</th><th>字段</th><th>条件</th><th>默认值</th></tr>
<%= strRows %>
        </table>
    </form>
</body>
</html>
