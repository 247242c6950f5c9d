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
        <cc1:CtlButton ID="BtnSave1" runat="server" />
        <cc1:CtlButton ID="BtnBack" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
</body>
</html>
