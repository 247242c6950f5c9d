<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSTransCompany" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>配载承运商</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>承运商</td><td><cc1:CtlMT ID="mtTruckCarrierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>线路</td><td><cc1:CtlMT ID="CtlMT1" runat="server" MTType="1503" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
</body>
</html>
