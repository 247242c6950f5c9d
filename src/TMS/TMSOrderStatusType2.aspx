<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderStatusType2" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订单节点状态</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>接单</td><td><cc1:CtlConst ID="ctOrderNode1Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>提货请求</td><td><cc1:CtlConst ID="ctOrderNode2Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>装车</td><td><cc1:CtlConst ID="ctOrderNode3Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>发车</td><td><cc1:CtlConst ID="ctOrderNode4Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>在途</td><td><cc1:CtlConst ID="ctOrderNode5Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>到站</td><td><cc1:CtlConst ID="ctOrderNode6Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>干线到达</td><td><cc1:CtlConst ID="ctOrderNode7Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>签收</td><td><cc1:CtlConst ID="ctOrderNode9Flag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>完成</td><td><cc1:CtlConst ID="ctOrderNode10Flag" runat="server" ConstType="9000105" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
</body>
</html>
