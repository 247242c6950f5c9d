<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSOpenFinvoucher" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>打开凭证</title>
</head>
<body>
</body>
</html>
