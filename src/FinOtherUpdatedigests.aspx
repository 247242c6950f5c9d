<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinOtherUpdatedigests" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改摘要</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>摘要</label> <cc1:CtlText ID="txtFeeNote" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="G_DialogClose()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
