<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSJOBProfitCenter" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>JOB利润表</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
        </table>
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="8604" />
        <input type="button" id="BtnSave" runat="server" value="导出Excel" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
