<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsObjAddressRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>地址</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>地址名称</td><td><cc1:CtlText ID="txtAddressName" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtReCode" runat="server" /></td></tr>
            <tr><td>其他说明</td><td><cc1:CtlText ID="txtOtherNote" runat="server" /></td></tr>
            <tr><td>地址类型</td><td><cc1:CtlConst ID="ctAddressType" runat="server" ConstType="9000605" /></td></tr>
            <tr><td>业务对象</td><td><cc1:CtlMT ID="mtObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlMT ID="mtAddressContact" runat="server" MTType="652" /></td></tr>
            <tr><td>电话</td><td><cc1:CtlText ID="txtAddressTel" runat="server" /></td></tr>
            <tr><td>手机</td><td><cc1:CtlText ID="txtAddressMobile" runat="server" /></td></tr>
            <tr><td>省</td><td><cc1:CtlMT ID="mtProvinceNo" runat="server" /></td></tr>
            <tr><td>市</td><td><cc1:CtlMT ID="mtCityNo" runat="server" /></td></tr>
            <tr><td>区</td><td><cc1:CtlMT ID="mtAreaNo" runat="server" /></td></tr>
            <tr><td>详细地址</td><td><cc1:CtlText ID="txtDeliverAddress" runat="server" /></td></tr>
            <tr><td>地址描述</td><td><cc1:CtlText ID="txtAddressDesc" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>共享方式</td><td><cc1:CtlConst ID="ctShareType" runat="server" ConstType="9000606" /></td></tr>
            <tr><td>最后修改人</td><td><cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>最后修改日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /> <input type="button" id="Button1" runat="server" value="关闭" onclick="window.close()" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
