<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BoardWMS_v1" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>仓储看板</title>
</head>
<body>
</body>
</html>
