<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainWP" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>工作台</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>工作台</h3>
        <ul>
            <li><a id="lnkWMS" href="HandleMainWMS.aspx">仓储作业</a></li>
        </ul>
    </form>
</body>
</html>
