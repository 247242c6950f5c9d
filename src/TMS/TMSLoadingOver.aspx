<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSLoadingOver" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title><%= strMyTitle %></title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td><%= strMyTitle %>时间</td><td><cc1:CtlDate ID="dtOrderNode3Date" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
    <input type="hidden" id="lok" value="<%= lok %>" />
    <script type="text/javascript">if (document.getElementById('lok').value == '1' && window.parent !== window && window.parent.G_DialogClose) window.parent.G_DialogClose(1);</script>
</body>
</html>
