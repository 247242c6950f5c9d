<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutLocationLst" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>出库库位选择</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="16001" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="16000" />
    </form>
</body>
</html>
