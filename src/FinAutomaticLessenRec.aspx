<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinAutomaticLessenRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>自动销账</title>
    <script type="text/javascript" src="FMSFee.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>可销金额</td><td><cc1:CtlNumber ID="nmkxfeeamout" runat="server" /></td></tr>
            <tr><td>未销金额</td><td><cc1:CtlNumber ID="nmUnOverFeeAmount" runat="server" /></td></tr>
            <tr><td>销账金额</td><td><cc1:CtlNumber ID="nmOverFeeAmount" runat="server" /></td></tr>
            <tr><td>销账日期</td><td><cc1:CtlDate ID="dtCommitDate" runat="server" /></td></tr>
            <tr><td>摘要</td><td><cc1:CtlText ID="txtVoucherNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="G_DialogClose()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
