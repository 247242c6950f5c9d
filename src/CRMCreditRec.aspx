<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMCreditRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>客户授信</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>授信编号</td><td><cc1:CtlText ID="txtCRMCreditNo" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>授信额度</td><td><cc1:CtlNumber ID="nmCreditLimit" runat="server" /></td></tr>
            <tr><td>授信截止日期</td><td><cc1:CtlDate ID="dtCreditDeadline" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>关联标识</td><td><cc1:CtlConst ID="ctAssociateFlag" runat="server" ConstType="9000810" /></td></tr>
            <tr><td>客商标识</td><td><cc1:CtlConst ID="ctCRMBaseCSFlag" runat="server" ConstType="9000811" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingdate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtRemark" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
