<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSLSCargoQuick" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>货物明细快速录入</title>
    <script type="text/javascript">
        function FMSGridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function OnGridTotalFee(r, p, q, a) { var n = function (c) { var v = parseFloat(FMSGridCell(r, c).value); return isNaN(v) ? 0 : v; };
            FMSGridCell(r, a).value = Math.round(n(p) * n(q) * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="8702" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
