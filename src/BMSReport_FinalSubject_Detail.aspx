<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSReport_FinalSubject_Detail" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>科目明细账</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
