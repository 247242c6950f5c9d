<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleMainPAD" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>平板</title>
</head>
<body>
    <form id="Form2" runat="server">
        <h3>平板</h3>
        <ul>
            <li><a id="lnkWMS" href="HandleMainWMS.aspx">仓储作业</a></li>
        </ul>
    </form>
</body>
</html>
