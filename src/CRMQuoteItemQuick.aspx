<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMQuoteItemQuick" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>快速录入报价明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>来源报价单</td><td><cc1:CtlMT ID="mtQuotationHistoryNo" runat="server" MTType="903" /></td></tr>
            <tr><td colspan="2"><cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="9900" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
    </form>
</body>
</html>
