<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTMaterialMappingRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>客户物料对照</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>物料编号</td><td><cc1:CtlMT ID="mtMaterialNo" runat="server" MTType="651" /></td></tr>
            <tr><td>对照代码</td><td><cc1:CtlText ID="txtMTMaterialMapping" runat="server" /></td></tr>
            <tr><td>业务对象</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>客户物料代码</td><td><cc1:CtlText ID="txtCustomerMaterialCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>最后修改人</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>最后修改日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
