<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcShowFile" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>文件预览</title>
</head>
<body>
    <form id="form2" runat="server">
    </form>
</body>
</html>
