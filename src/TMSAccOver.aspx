<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSAccOver" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>费用核销</title>
    <script type="text/javascript">
        // All that is open (1) writes off the open amount; an amount typed other than that is a part (0).
        function OnOverFlagChange() { if (document.getElementById('ctOverFlag').value == '1') document.getElementById('nmOverFeeAmount').value = document.getElementById('nmUnOverFeeAmount').value; }
        function ReSetOverFee() { document.getElementById('ctOverFlag').value = parseFloat(document.getElementById('nmOverFeeAmount').value) == parseFloat(document.getElementById('nmUnOverFeeAmount').value) ? '1' : '0'; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>核销方式</td><td><cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9001816" /></td></tr>
            <tr><td>核销日期</td><td><cc1:CtlDate ID="dtCommitDate" runat="server" /></td></tr>
            <tr><td>核销金额</td><td><cc1:CtlNumber ID="nmOverFeeAmount" runat="server" /></td></tr>
            <tr><td>未核销金额</td><td><cc1:CtlNumber ID="nmUnOverFeeAmount" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtAccountNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
