<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSMTSiteRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>站点</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>SiteNo</td><td><cc1:CtlText ID="txtSiteNo" runat="server" /></td></tr>
            <tr><td>RemberCode</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>ValidFlag</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>SiteNameC</td><td><cc1:CtlText ID="txtSiteNameC" runat="server" /></td></tr>
            <tr><td>SiteType</td><td><cc1:CtlConst ID="ctSiteType" runat="server" ConstType="9001500" /></td></tr>
            <tr><td>WareHouseNo</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></td></tr>
            <tr><td>DepartmentNo</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>SiteProvinceNo</td><td><cc1:CtlMT ID="mtSiteProvinceNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>SiteCityNo</td><td><cc1:CtlMT ID="mtSiteCityNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>SiteAreaNo</td><td><cc1:CtlMT ID="mtSiteAreaNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>SiteAddr</td><td><cc1:CtlText ID="txtSiteAddr" runat="server" /></td></tr>
            <tr><td>StandarCode</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>MakingDate</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>MakingPersonNo</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>Note</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /></div>
    </form>
</body>
</html>
