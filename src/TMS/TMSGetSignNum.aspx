<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSGetSignNum" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>同步签收单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>开始日期</td><td><cc1:CtlDate ID="dtstartDate" runat="server" /></td></tr>
            <tr><td>结束日期</td><td><cc1:CtlDate ID="dtendDate" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <input type="button" id="BtnSave" runat="server" value="同步" style="display:none" /></div>
    </form>
    <input type="hidden" id="lok" value="<%= lok %>" />
    <script type="text/javascript">if (document.getElementById('lok').value == '1' && window.parent !== window && window.parent.G_DialogClose) window.parent.G_DialogClose(1);</script>
</body>
</html>
