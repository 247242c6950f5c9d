<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInItemQuickGroup" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>上架</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="16101" NewRowCount="0" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="16102" />
    </form>
</body>
</html>
