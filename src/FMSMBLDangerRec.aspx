<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSMBLDangerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>危险品</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>UN编号</td><td><cc1:CtlText ID="txtUNCode" runat="server" /></td></tr>
            <tr><td>类别</td><td><cc1:CtlText ID="txtClassCode" runat="server" /></td></tr>
            <tr><td>MFAG</td><td><cc1:CtlText ID="txtMFAGCode" runat="server" /></td></tr>
            <tr><td>IMDG页码</td><td><cc1:CtlText ID="txtIMDGCode" runat="server" /></td></tr>
            <tr><td>包装</td><td><cc1:CtlText ID="txtPackage" runat="server" /></td></tr>
            <tr><td>品名(英)</td><td><cc1:CtlText ID="txtProperShpName" runat="server" /></td></tr>
            <tr><td>品名(中)</td><td><cc1:CtlText ID="txtProperShpNameC" runat="server" /></td></tr>
            <tr><td>闪点</td><td><cc1:CtlText ID="txtFlashPoint" runat="server" /></td></tr>
            <tr><td>EMS</td><td><cc1:CtlText ID="txtEMS" runat="server" /></td></tr>
            <tr><td>海洋污染</td><td><cc1:CtlConst ID="ctMarinePollute" runat="server" ConstType="9001701" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtDangerNote" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
