<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSAmounToccupyRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>流水金额占用</title>
</head>
<body>
    <form id="Form2" runat="server">
        <div id="eorr" data-lok="<%= lok %>"><%= HttpUtility.HtmlEncode(eorr) %></div>
        <table>
            <tr><td>可用余额</td><td><cc1:CtlNumber ID="nmKYYE" runat="server" /></td></tr>
            <tr><td>剩余金额</td><td><cc1:CtlNumber ID="nmSYJE" runat="server" /></td></tr>
            <tr><td>占用状态</td><td><cc1:CtlConst ID="ctLockFeeFlag" runat="server" ConstType="9001809" /></td></tr>
            <tr><td>占用金额</td><td><cc1:CtlNumber ID="nmZYJE" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnOccmouy" runat="server" value="占用" /> <input type="button" id="BtnUnOccmouy" runat="server" value="解除占用" /> <input type="button" id="BtnVou" runat="server" value="核销" /></td></tr>
        </table>
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="18000" />
    </form>
</body>
</html>
