<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSMTWorkBinRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>周转箱</title>
    <script type="text/javascript">
        function ConNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        // The capacity (volume) from the inner length, width and height.
        function OnCheckAmount() { document.getElementById('nmConCapacity').value = Math.round(ConNum('nmConLength') * ConNum('nmConWidth') * ConNum('nmConHeight') * 10000) / 10000; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>ContainerTypeNo</td><td><cc1:CtlText ID="txtContainerTypeNo" runat="server" /></td></tr>
            <tr><td>RemberCode</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>ValidFlag</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>ContainerTypeNameC</td><td><cc1:CtlText ID="txtContainerTypeNameC" runat="server" /></td></tr>
            <tr><td>StandarCode</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>FatherNo</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="1501" /></td></tr>
            <tr><td>ConCapacity</td><td><cc1:CtlNumber ID="nmConCapacity" runat="server" /></td></tr>
            <tr><td>ConMaxWT</td><td><cc1:CtlNumber ID="nmConMaxWT" runat="server" /></td></tr>
            <tr><td>ConWeight</td><td><cc1:CtlNumber ID="nmConWeight" runat="server" /></td></tr>
            <tr><td>ConLength</td><td><cc1:CtlNumber ID="nmConLength" runat="server" /></td></tr>
            <tr><td>ConWidth</td><td><cc1:CtlNumber ID="nmConWidth" runat="server" /></td></tr>
            <tr><td>ConHeight</td><td><cc1:CtlNumber ID="nmConHeight" runat="server" /></td></tr>
            <tr><td>OuterLen</td><td><cc1:CtlText ID="txtOuterLen" runat="server" /></td></tr>
            <tr><td>OuterWid</td><td><cc1:CtlText ID="txtOuterWid" runat="server" /></td></tr>
            <tr><td>OuterHei</td><td><cc1:CtlText ID="txtOuterHei" runat="server" /></td></tr>
            <tr><td>Note</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="15000" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></div>
    </form>
</body>
</html>
