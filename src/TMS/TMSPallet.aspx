<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSPalletRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>托盘</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>PalletFlowCode</td><td><cc1:CtlText ID="txtPalletFlowCode" runat="server" /></td></tr>
            <tr><td>PalletBarCode</td><td><cc1:CtlText ID="txtPalletBarCode" runat="server" /></td></tr>
            <tr><td>PalletCode</td><td><cc1:CtlText ID="txtPalletCode" runat="server" /></td></tr>
            <tr><td>LocationNo</td><td><cc1:CtlText ID="txtLocationNo" runat="server" /></td></tr>
            <tr><td>PalletPcsQty</td><td><cc1:CtlNumber ID="nmPalletPcsQty" runat="server" /></td></tr>
            <tr><td>PalletCargoNames</td><td><cc1:CtlText ID="txtPalletCargoNames" runat="server" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>PalletWTQty</td><td><cc1:CtlNumber ID="nmPalletWTQty" runat="server" /></td></tr>
            <tr><td>CheckFlag</td><td><cc1:CtlConst ID="ctCheckFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CheckDate</td><td><cc1:CtlDate ID="dtCheckDate" runat="server" /></td></tr>
            <tr><td>CheckPersonNo</td><td><cc1:CtlMT ID="mtCheckPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>PalletVolQty</td><td><cc1:CtlNumber ID="nmPalletVolQty" runat="server" /></td></tr>
            <tr><td>OverFlag</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>OverDate</td><td><cc1:CtlDate ID="dtOverDate" runat="server" /></td></tr>
            <tr><td>OverPersonNo</td><td><cc1:CtlMT ID="mtOverPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="ctlTab1" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname;" /></div>
    </form>
</body>
</html>
