<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSSetCompNum" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title><%= strMyTitle %></title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="hidden" id="lOK" value="<%= lOK %>" />
        <table>
            <tr><td>实际赔偿数量</td><td><cc1:CtlNumber ID="nmCompensateCount" runat="server" /></td></tr>
            <tr><td>赔偿日期</td><td><cc1:CtlDate ID="dtCompensateDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>登记人</td><td><cc1:CtlMT ID="mtCompensatePersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" />
                <cc1:CtlButton ID="BtnSave1" runat="server" Text="关闭" ClickFunction="window.close()" /></td></tr>
        </table>
        <script type="text/javascript">if (document.getElementById('lOK').value == '1') { alert('保存成功!'); if (window.opener) window.close(); }</script>
    </form>
</body>
</html>
