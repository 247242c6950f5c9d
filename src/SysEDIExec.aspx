<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysEDIExec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>执行EDI</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>数据</td><td><cc1:CtlText ID="txtHisData" runat="server" Rows="15" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
                <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
    <%= bClose ? "<script type=\"text/javascript\">window.close();</script>" : "" %>
</body>
</html>
