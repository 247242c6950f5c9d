<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.HandleWMSOP" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>仓储</title>
</head>
<body>

</body>
</html>
