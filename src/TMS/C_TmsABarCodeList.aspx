<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSABarCodeList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>条码规则</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td colspan="2"><cc1:CtlListViewMy ID="Ctllistview1" runat="server" /></td></tr>
        </table>
        <div><input type="button" id="btnDownLoad" runat="server" value="下载" /></div>
    </form>
</body>
</html>
