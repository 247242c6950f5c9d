<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTWareHouse" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>仓库</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>仓库编号</td><td><cc1:CtlText ID="txtWareHouseNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtWareHouseNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtWareHouseNameE" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="503" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>仓库所属单位</td><td><cc1:CtlMT ID="mtWSObjectNo" runat="server" MTType="7" /></td></tr>
            <tr><td>仓库类型</td><td><cc1:CtlConst ID="ctWareHouseType" runat="server" ConstType="9000515" /></td></tr>
            <tr><td>总面积</td><td><cc1:CtlNumber ID="nmTotalArea" runat="server" /></td></tr>
            <tr><td>标准面积</td><td><cc1:CtlNumber ID="nmStandardArea" runat="server" /></td></tr>
            <tr><td>标准高度</td><td><cc1:CtlNumber ID="nmStandardHei" runat="server" /></td></tr>
            <tr><td>标准排数</td><td><cc1:CtlNumber ID="nmStandardRow" runat="server" /></td></tr>
            <tr><td>标准列数</td><td><cc1:CtlNumber ID="nmStandardCol" runat="server" /></td></tr>
            <tr><td>标准层数</td><td><cc1:CtlNumber ID="nmStandardFloor" runat="server" /></td></tr>
            <tr><td>标准体积</td><td><cc1:CtlNumber ID="nmStandardVol" runat="server" /></td></tr>
            <tr><td>标准重量</td><td><cc1:CtlNumber ID="nmStandardWT" runat="server" /></td></tr>
            <tr><td>标准托盘数</td><td><cc1:CtlNumber ID="nmStandardPalletQty" runat="server" /></td></tr>
            <tr><td>标准数量</td><td><cc1:CtlNumber ID="nmStandardQty" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <div id="Tab0"><cc1:CtlListView ID="Ctllistview3" runat="server" FormIndex="9501" /></div>
    </form>
</body>
</html>
