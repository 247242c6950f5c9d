<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSTruckRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>整车排车</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>CarBillFlowNo</td><td><cc1:CtlText ID="txtCarBillFlowNo" runat="server" /></td></tr>
            <tr><td>CarCode</td><td><cc1:CtlText ID="txtCarCode" runat="server" /></td></tr>
            <tr><td>CarBillStatus</td><td><cc1:CtlConst ID="ctCarBillStatus" runat="server" ConstType="9001906" /></td></tr>
            <tr><td>CarType</td><td><cc1:CtlConst ID="ctCarType" runat="server" ConstType="9000502" /></td></tr>
            <tr><td>TruckCarrierNo</td><td><cc1:CtlMT ID="mtTruckCarrierNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>DriverName1</td><td><cc1:CtlText ID="txtDriverName1" runat="server" /></td></tr>
            <tr><td>DriverName2</td><td><cc1:CtlText ID="txtDriverName2" runat="server" /></td></tr>
            <tr><td>LoadAddress</td><td><cc1:CtlText ID="txtLoadAddress" runat="server" /></td></tr>
            <tr><td>DestAddress</td><td><cc1:CtlText ID="txtDestAddress" runat="server" /></td></tr>
            <tr><td>CarPreDepartDate</td><td><cc1:CtlDate ID="dtCarPreDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>CarActDepartDate</td><td><cc1:CtlDate ID="dtCarActDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>OpNo</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td></tr>
            <tr><td>OPDate</td><td><cc1:CtlDate ID="dtOPDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>OPNote</td><td><cc1:CtlText ID="txtOPNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="BtnNew" /></td></tr>
        </table>
    </form>
</body>
</html>
