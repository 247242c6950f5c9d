<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.B2CScanChkSub" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>分单复核</title>
</head>
<body>
    <h3>分单复核</h3>
    <input type="text" id="txtBarCode" placeholder="扫描条码" autofocus="autofocus" />
    <a href="HandleMainScan.aspx">返回</a>
</body>
</html>
