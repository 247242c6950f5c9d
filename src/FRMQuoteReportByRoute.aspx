<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FRMQuoteReportByRoute" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>线路报价对比</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>项目名称</label> <cc1:CtlText ID="txtProjectTitle" runat="server" /></div>
        <div><label>起始地</label> <cc1:CtlText ID="txtDeparture" runat="server" /></div>
        <div><label>目的地</label> <cc1:CtlText ID="txtDestination" runat="server" /></div>
        <input type="submit" id="BtnQuery" value="查询" />
        <cc1:CtlListViewMy ID="Ctllistview1" runat="server" />
    </form>
</body>
</html>
