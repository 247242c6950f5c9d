<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SVCAddinvoiceChoice" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>选择发票</title>
    <script type="text/javascript">
        // 添加发票: the invoices listed go back to the page that opened this one.
        function DoAddinv() {
            var rows = document.querySelectorAll('#CtlListViewMy1 tr'), list = [];
            for (var i = 1; i < rows.length; i++) list.push(rows[i].cells[1].innerText);
            if (list.length == 0) { alert('没有发票！'); return; }
            if (window.opener) window.opener.postMessage({ InvoiceID: <%= linvoID %>, InvoiceNumbers: list }, '*');
            window.close();
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <cc1:CtlQuery ID="CtlQuery1" runat="server" QryIdx="96003" />
        <cc1:CtlListViewMy ID="CtlListViewMy1" runat="server" />
    </form>
</body>
</html>
