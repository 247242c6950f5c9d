<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.JXCOutPreItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>出库明细</title>
    <script type="text/javascript">
        function JXCNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckAmount() { document.getElementById('nmOutPreItemAmount').value = Math.round(JXCNum('nmOutPreItemQty') * JXCNum('nmOutPreItemPri') * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>物料</td><td><cc1:CtlMT ID="mtOutPreItemCargoNo" runat="server" MTType="651" /></td>
                <td>颜色</td><td><cc1:CtlText ID="txtOutPreItemColor" runat="server" /></td></tr>
            <tr><td>数量</td><td><cc1:CtlNumber ID="nmOutPreItemQty" runat="server" /></td>
                <td>单价</td><td><cc1:CtlNumber ID="nmOutPreItemPri" runat="server" /></td></tr>
            <tr><td>金额</td><td><cc1:CtlNumber ID="nmOutPreItemAmount" runat="server" /></td>
                <td>件数</td><td><cc1:CtlNumber ID="nmOutPrePackageQty" runat="server" /></td></tr>
            <tr><td>每件数量</td><td><cc1:CtlNumber ID="nmOutPreQtyPerPackage" runat="server" /></td>
                <td>包装</td><td><cc1:CtlMT ID="mtOutPreItemPkgPackge" runat="server" /></td></tr>
            <tr><td>备注</td><td colspan="3"><cc1:CtlText ID="txtOutPreItemNote" runat="server" /></td></tr>
            <tr><td></td><td colspan="3">
                <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="if(typeof SysChkFormInput!='function'||SysChkFormInput())document.getElementById('BtnSave').click();" />
                <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname+location.search.replace(/MainKey=\d*/,'');" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" />
                <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></td></tr>
        </table>
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
