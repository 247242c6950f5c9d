<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysFormSetList" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>列表设置</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table class="setup-table">
            <tr><th>显示</th><th>列名</th><th>宽度</th><th>合计</th></tr>
<%= strRows %>
        </table>
    </form>
</body>
</html>
