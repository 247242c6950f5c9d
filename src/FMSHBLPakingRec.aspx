<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSHBLPakingRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>装箱</title>
    <script type="text/javascript">
        function FMSConCodeOK(v) { return v == '' || /^[A-Z]{4}\d{7}$/.test(v.toUpperCase()); }
        function ChkContainerCode() { var o = document.getElementById('txtContainerCode'); if (!FMSConCodeOK(o.value)) alert('箱号应为4位字母加7位数字!'); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>ContainerTypeNo</td><td><cc1:CtlMT ID="mtContainerTypeNo" runat="server" MTType="1501" /></td></tr>
            <tr><td>ConBillStatus</td><td><cc1:CtlConst ID="ctConBillStatus" runat="server" ConstType="9008704" /></td></tr>
            <tr><td>CargoName</td><td><cc1:CtlText ID="txtCargoName" runat="server" /></td></tr>
            <tr><td>ContainerCode</td><td><cc1:CtlText ID="txtContainerCode" runat="server" /></td></tr>
            <tr><td>SealCode</td><td><cc1:CtlText ID="txtSealCode" runat="server" /></td></tr>
            <tr><td>TempratureF</td><td><cc1:CtlMT ID="mtTempratureF" runat="server" /></td></tr>
            <tr><td>TempratureC</td><td><cc1:CtlMT ID="mtTempratureC" runat="server" /></td></tr>
            <tr><td>ConObjNo</td><td><cc1:CtlMT ID="mtConObjNo" runat="server" MTType="7" /></td></tr>
            <tr><td>TotalQty</td><td><cc1:CtlNumber ID="nmTotalQty" runat="server" /></td></tr>
            <tr><td>TotalWt</td><td><cc1:CtlNumber ID="nmTotalWt" runat="server" /></td></tr>
            <tr><td>TotalVol</td><td><cc1:CtlNumber ID="nmTotalVol" runat="server" /></td></tr>
            <tr><td>NetWT</td><td><cc1:CtlNumber ID="nmNetWT" runat="server" /></td></tr>
            <tr><td>Package</td><td><cc1:CtlText ID="ctPackage" runat="server" /></td></tr>
            <tr><td>SOCFlag</td><td><cc1:CtlConst ID="ctSOCFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>ConWt</td><td><cc1:CtlNumber ID="nmConWt" runat="server" /></td></tr>
            <tr><td>SPRemarks</td><td><cc1:CtlText ID="txtSPRemarks" runat="server" /></td></tr>
            <tr><td colspan="2"><cc1:CtlTabExt ID="CtlTabExt1" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput&&!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
