<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSFeeInputGrp" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>按费用组录入运输费用</title>
    <script type="text/javascript" src="../FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>费用组</td><td><cc1:CtlMT ID="mtFeeGroupNo" runat="server" MTType="700" AttEvents="onchange|this.form.submit()" /></td></tr>
        </table>
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="93102" />
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="FeeSave();" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back();" />
        <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') G_DialogClose();</script>
</body>
</html>
