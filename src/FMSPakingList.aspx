<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSPakingList" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>装箱清单</title>
    <script type="text/javascript">
        function FMSConCodeOK(v) { return v == '' || /^[A-Z]{4}\d{7}$/.test(v.toUpperCase()); }
        function FMSGridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function ChkContainerCode(r, c) { var o = FMSGridCell(r, c); if (o && !FMSConCodeOK(o.value)) alert('箱号应为4位字母加7位数字!'); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td colspan="2"><cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="8700" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="8701" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
