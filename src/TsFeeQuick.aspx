<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsFeeQuick" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>快速录入费用</title>
    <script type="text/javascript">
        function GridCell(r, c) { return document.getElementsByName('CtlGridEdit1$' + r + '_' + c)[0]; }
        // A line's second unit follows its first until set apart.
        function OnChangeUnit(r, lUnit, lUnit1) { var u = GridCell(r, lUnit), u1 = GridCell(r, lUnit1); if (u && u1 && u1.value == '') u1.value = u.value; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="9701" />
        <input type="button" id="BtnSave" runat="server" value="保存" /> <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
    </form>
</body>
</html>
