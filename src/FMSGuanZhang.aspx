<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSGuanZhang" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>关帐</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>账期</td><td><cc1:CtlText ID="txtZhangqi" runat="server" /></td><td>关账日期</td><td><cc1:CtlDate ID="dtCloseDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" /></td></tr>
        </table>
        <h3><%= strTitle %></h3>
    </form>
</body>
</html>
