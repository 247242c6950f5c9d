<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSSalesperson" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改销售员</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" />
            <cc1:CtlMT ID="mtSalesNo1" runat="server" MTType="1" />
            <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
    </form>
</body>
</html>
