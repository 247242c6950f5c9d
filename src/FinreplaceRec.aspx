<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinreplaceRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>摘要替换</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlText ID="txtOldcode" runat="server" />
        <cc1:CtlText ID="txtNewcode" runat="server" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
</body>
</html>
