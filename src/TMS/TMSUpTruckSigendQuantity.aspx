<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSUpTruckSigendQuantity" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>修改签收数量</title>
    <script type="text/javascript">
        function GridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        function GridNum(r, c) { var o = GridCell(r, c); var v = o ? parseFloat(o.value) : 0; return isNaN(v) ? 0 : v; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>日期</td><td><cc1:CtlDate ID="dtOrderNode9Date" runat="server" ShowTime="true" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="88002" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
    <input type="hidden" id="lok" value="<%= lok %>" />
    <script type="text/javascript">if (document.getElementById('lok').value == '1' && window.parent !== window && window.parent.G_DialogClose) window.parent.G_DialogClose(1);</script>
</body>
</html>
