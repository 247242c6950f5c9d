<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSFeeList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用列表</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="13002" />
        <div><label>利润合计</label> <cc1:CtlConst ID="ctTotalProfit" runat="server" /></div>
        <div><label>人民币收入</label> <cc1:CtlConst ID="ctIncomeRMB" runat="server" /></div>
        <div><label>人民币成本</label> <cc1:CtlConst ID="ctCostRMB" runat="server" /></div>
        <div><label>人民币利润</label> <cc1:CtlConst ID="ctProfitRMB" runat="server" /></div>
        <div><label>美元汇率</label> <cc1:CtlConst ID="ctUSDExchangeRate" runat="server" /></div>
        <div><label>美元收入</label> <cc1:CtlConst ID="ctIncomeUSD" runat="server" /></div>
        <div><label>美元成本</label> <cc1:CtlConst ID="ctCostUSD" runat="server" /></div>
        <div><label>美元利润</label> <cc1:CtlConst ID="ctProfitUSD" runat="server" /></div>
        <div><label>销账日期</label> <cc1:CtlDate ID="dtOverDate" runat="server" /></div>
    </form>
</body>
</html>
