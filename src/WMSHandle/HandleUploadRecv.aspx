<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleUploadRecv" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>上传</title>
</head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
