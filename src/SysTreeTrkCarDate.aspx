<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysTreeTrkCarDate" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆实际发车时间</title>
    <script type="text/javascript">
        function G_DialogRefresh() { if (window.opener) window.opener.location.reload(); }
        function G_DialogClose() { if (window.opener) window.close(); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>调度单</td><td><%= strTrkCarBillID %></td></tr>
            <tr><td>实际发车时间</td><td><cc1:CtlDate ID="dtCarActDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" />
                <cc1:CtlButton ID="BtnSave1" runat="server" Text="确定" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="window.close()" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
