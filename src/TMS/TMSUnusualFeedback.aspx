<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSUnusualFeedback" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>异常处理意见</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>回单号</td><td><cc1:CtlText ID="txtReceiptCode" runat="server" /></td></tr>
            <tr><td>处理意见</td><td><cc1:CtlText ID="txtUnusualFeedback" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
