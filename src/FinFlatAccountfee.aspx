<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinFlatAccountfee" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>平账费用</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="12000" />
        <cc1:CtlListView ID="CtlLVYF" runat="server" FormIndex="12001" />
    </form>
</body>
</html>
