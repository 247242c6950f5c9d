<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSPicOrderSubList" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订单图片</title>
</head>
<body>
    <form id="Form1" runat="server">
        <iframe id="frmSub" src="<%= strURL %>" style="width:100%;height:600px;border:0"></iframe>
    </form>
</body>
</html>
