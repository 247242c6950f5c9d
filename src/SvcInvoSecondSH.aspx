<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcInvoSecondSH" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>发票复审</title>
    <script type="text/javascript" src="SvcInvoice.js"></script>
    <script type="text/javascript">window.onload = function () { SvcInvoDone(<%= lOK %>); };</script>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>复审</label> <cc1:CtlConst ID="ctSecondSHFlag" runat="server" ConstType="9096005" /></div>
        <div><label>退回</label> <cc1:CtlConst ID="ctRefFlag" runat="server" ConstType="9002200" /></div>
        <div><label>退回原因</label> <cc1:CtlText ID="txtRefNote" runat="server" Rows="3" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="确定" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
