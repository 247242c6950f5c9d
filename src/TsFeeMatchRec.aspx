<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsFeeMatchRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用匹配</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>名称</td><td><cc1:CtlText ID="txtFeeMatchNameC" runat="server" /></td></tr>
            <tr><td>类型</td><td><cc1:CtlConst ID="ctFeeMatchType" runat="server" /></td></tr>
            <tr><td>最后修改人</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>最后修改日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /> <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></td></tr>
        </table>
    </form>
</body>
</html>
