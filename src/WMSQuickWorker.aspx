<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSQuickWorker" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>装卸工</title>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlGridEdit ID="CtlGridEdit1" runat="server" FormIndex="16004" NewRowCount="5" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
    <input type="hidden" id="bOK" value="<%= bOK ? 1 : 0 %>" />
    <script type="text/javascript">if (document.getElementById('bOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
