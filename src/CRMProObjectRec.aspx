<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.CRMProObjectRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>CRM项目</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>项目</td><td><cc1:CtlText ID="txtCRMProObjectNo" runat="server" /></td></tr>
            <tr><td>项目名称</td><td><cc1:CtlText ID="txtCRMProObjectName" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>DiscussStagFlag</td><td><cc1:CtlConst ID="ctDiscussStagFlag" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCRMBaseNo" runat="server" MTType="800" /></td></tr>
            <tr><td>CRMProObjectType</td><td><cc1:CtlCheckList ID="chkCRMProObjectType" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingdate" runat="server" /></td></tr>
            <tr><td>修改人</td><td><cc1:CtlMT ID="mtlastpersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>修改日期</td><td><cc1:CtlDate ID="dtLastDate" runat="server" /></td></tr>
            <tr><td>BillingInformation</td><td><cc1:CtlText ID="txtBillingInformation" runat="server" /></td></tr>
            <tr><td>ResponsiblePerNo</td><td><cc1:CtlMT ID="mtResponsiblePerNo" runat="server" MTType="1" /></td></tr>
            <tr><td>ProtocolNote</td><td><cc1:CtlText ID="txtProtocolNote" runat="server" /></td></tr>
            <tr><td>ProfitPersonNo</td><td><cc1:CtlMT ID="mtProfitPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>CRMProObjectNote</td><td><cc1:CtlText ID="txtCRMProObjectNote" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnProCon" runat="server" value="项目确认" /></td></tr>
        </table>
    </form>
</body>
</html>
