<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanMessageReplyRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>回复消息</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>主题</td><td><cc1:CtlText ID="txtSubstract" runat="server" /></td></tr>
            <tr><td>内容</td><td><cc1:CtlText ID="txtContent" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtMsgNote" runat="server" /></td></tr>
        </table>
        <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="回复" />
    </form>
</body>
</html>
