<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderFeeLoad" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>订单费用</title></head>
<body><form id="Form1" runat="server"></form></body>
</html>
