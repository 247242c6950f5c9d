<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SinglepumpRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>单泵</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>CtlText2</td><td><cc1:CtlText ID="CtlText2" runat="server" /></td></tr>
            <tr><td>CtlDate1</td><td><cc1:CtlDate ID="CtlDate1" runat="server" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
