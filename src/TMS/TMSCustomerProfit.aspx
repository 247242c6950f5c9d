<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCustomerProfit" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>客户利润</title>
    <style type="text/css">.Color1 { color: red; }</style>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" />
        <div><input type="submit" id="BtnQuery" name="BtnQuery" value="查询" /></div>
        <cc1:CtlListViewMy ID="Ctllistview1" runat="server" />
    </form>
</body>
</html>
