<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTESprocess" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单流程</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>AirSeaType</td><td><cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9001814" /></td></tr>
            <tr><td>ImExType</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>SupplyType</td><td><cc1:CtlConst ID="ctSupplyType" runat="server" ConstType="9008705" /></td></tr>
            <tr><td>StatusHBillType</td><td><cc1:CtlConst ID="ctStatusHBillType" runat="server" ConstType="9008700" /></td></tr>
            <tr><td>CashFlag</td><td><cc1:CtlConst ID="ctCashFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CashDate</td><td><cc1:CtlDate ID="dtCashDate" runat="server" /></td></tr>
            <tr><td>LockFeeFlag</td><td><cc1:CtlConst ID="ctLockFeeFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>LockFeeDate</td><td><cc1:CtlDate ID="dtLockFeeDate" runat="server" /></td></tr>
            <tr><td>LockFeePersonNo</td><td><cc1:CtlMT ID="mtLockFeePersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>IOType</td><td><cc1:CtlConst ID="ctIOType" runat="server" ConstType="9008708" /></td></tr>
            <tr><td>IODate</td><td><cc1:CtlDate ID="dtIODate" runat="server" /></td></tr>
            <tr><td>IOPerNo</td><td><cc1:CtlMT ID="mtIOPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ChFlag</td><td><cc1:CtlConst ID="ctChFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>ChDate</td><td><cc1:CtlDate ID="dtChDate" runat="server" /></td></tr>
            <tr><td>ChPerNo</td><td><cc1:CtlMT ID="mtChPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>CustomRateFlag</td><td><cc1:CtlConst ID="ctCustomRateFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomRateDate1</td><td><cc1:CtlDate ID="dtCustomRateDate1" runat="server" /></td></tr>
            <tr><td>CustomRatePersonNo1</td><td><cc1:CtlMT ID="mtCustomRatePersonNo1" runat="server" MTType="1" /></td></tr>
            <tr><td>CustomRatePayFlag</td><td><cc1:CtlConst ID="ctCustomRatePayFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomRatePayDate1</td><td><cc1:CtlDate ID="dtCustomRatePayDate1" runat="server" /></td></tr>
            <tr><td>CustomRatePayPersonNo1</td><td><cc1:CtlMT ID="mtCustomRatePayPersonNo1" runat="server" MTType="1" /></td></tr>
            <tr><td>CusChkFlag1</td><td><cc1:CtlConst ID="ctCusChkFlag1" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomsInsDate1</td><td><cc1:CtlDate ID="dtCustomsInsDate1" runat="server" /></td></tr>
            <tr><td>CustomsInsPerNo1</td><td><cc1:CtlMT ID="mtCustomsInsPerNo1" runat="server" MTType="1" /></td></tr>
            <tr><td>CustomRelFlag</td><td><cc1:CtlConst ID="ctCustomRelFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomRelDate1</td><td><cc1:CtlDate ID="dtCustomRelDate1" runat="server" /></td></tr>
            <tr><td>CustomRelPerNo1</td><td><cc1:CtlMT ID="mtCustomRelPerNo1" runat="server" MTType="1" /></td></tr>
            <tr><td>OverFlag</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>OverDate</td><td><cc1:CtlDate ID="dtOverDate" runat="server" /></td></tr>
            <tr><td>OverPerNo</td><td><cc1:CtlMT ID="mtOverPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>StockOutFlag</td><td><cc1:CtlConst ID="ctStockOutFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>StockOutDate1</td><td><cc1:CtlDate ID="dtStockOutDate1" runat="server" /></td></tr>
            <tr><td>StockOutPerNo</td><td><cc1:CtlMT ID="mtStockOutPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>FinFlag</td><td><cc1:CtlConst ID="ctFinFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>FinDate</td><td><cc1:CtlDate ID="dtFinDate" runat="server" /></td></tr>
            <tr><td>FinPerNo</td><td><cc1:CtlMT ID="mtFinPerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>MBLCloseFlag</td><td><cc1:CtlConst ID="ctMBLCloseFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>MBLCloseDate</td><td><cc1:CtlDate ID="dtMBLCloseDate" runat="server" /></td></tr>
            <tr><td>MBLClosePerNo</td><td><cc1:CtlMT ID="mtMBLClosePerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>Ctlconst59</td><td><cc1:CtlConst ID="Ctlconst59" runat="server" /></td></tr>
            <tr><td>CtlDate64</td><td><cc1:CtlDate ID="CtlDate64" runat="server" /></td></tr>
            <tr><td>CtlMT77</td><td><cc1:CtlMT ID="CtlMT77" runat="server" MTType="7" /></td></tr>
            <tr><td>Ctlconst60</td><td><cc1:CtlConst ID="Ctlconst60" runat="server" /></td></tr>
            <tr><td>CtlDate65</td><td><cc1:CtlDate ID="CtlDate65" runat="server" /></td></tr>
            <tr><td>CtlMT78</td><td><cc1:CtlMT ID="CtlMT78" runat="server" MTType="7" /></td></tr>
            <tr><td></td><td></td></tr>
        </table>
    </form>
</body>
</html>
