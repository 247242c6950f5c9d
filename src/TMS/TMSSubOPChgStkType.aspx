<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSSubOPChgStkType" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>更改库存类型</title>
</head>
<body>
    <form id="Form1" runat="server">
        <script type="text/javascript">function DoOK(){var w=window.opener||window.parent,f="<%= strFunExec %>";if(w&&f&&typeof w[f]=="function")w[f](document.getElementById("ctStockItemStkType").value);window.close();}</script>
        <table>
            <tr><td>StockItemStkType</td><td><cc1:CtlConst ID="ctStockItemStkType" runat="server" ConstType="9001503" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave" runat="server" Text="确定" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /></div>
    </form>
</body>
</html>
