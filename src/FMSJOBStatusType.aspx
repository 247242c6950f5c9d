<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSJOBStatusType" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单状态</title>
    <script type="text/javascript">
        function ChkType() { document.getElementById('BtnSave').style.fontWeight = 'bold'; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>StatusHBillType</td><td><cc1:CtlConst ID="ctStatusHBillType" runat="server" ConstType="9008700" /></td></tr>
            <tr><td>PlanFlag</td><td><cc1:CtlConst ID="ctPlanFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>CustomRelFlag</td><td><cc1:CtlConst ID="ctCustomRelFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>IOType</td><td><cc1:CtlConst ID="ctIOType" runat="server" ConstType="9008708" /></td></tr>
            <tr><td>OverFlag</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>FinFlag</td><td><cc1:CtlConst ID="ctFinFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
