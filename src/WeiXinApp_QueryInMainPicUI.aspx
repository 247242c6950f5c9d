<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WeiXinApp_QueryInMainPicUI" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>入库图片查询</title>
</head>
<body>
    <form id="Form1" runat="server">
    </form>
</body>
</html>
