<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTMaterialRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>物料</title>
    <script type="text/javascript">
        function MatNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckAmount() { document.getElementById('nmVOLCount').value = Math.round(MatNum('nmLenCount') * MatNum('nmWidCount') * MatNum('nmHeiCount') * 10000) / 10000; }
        // Counted by quantity (1): a piece weighs 1, as a new material starts.
        function DoOnChange() { if (document.getElementById('ctTolWtType').value == '1') document.getElementById('nmWTCount').value = 1; }
    </script>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>物料编号</td><td><cc1:CtlText ID="txtMaterialNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>货号</td><td><cc1:CtlText ID="txtCargoCodeNo" runat="server" /></td></tr>
            <tr><td>条形码</td><td><cc1:CtlText ID="txtMaterialBarCode" runat="server" /></td></tr>
            <tr><td>供应商代码</td><td><cc1:CtlText ID="txtVendorCode" runat="server" /></td></tr>
            <tr><td>采购商代码</td><td><cc1:CtlText ID="txtBuyerCode" runat="server" /></td></tr>
            <tr><td>规格型号</td><td><cc1:CtlText ID="txtCargoStyleNo" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>危险品单证</td><td><cc1:CtlConst ID="ctDangerDocIndex" runat="server" ConstType="9000615" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtMaterialNameC" runat="server" /></td></tr>
            <tr><td>规格</td><td><cc1:CtlText ID="txtStyleName" runat="server" /></td></tr>
            <tr><td>标签名称</td><td><cc1:CtlText ID="txtLableName" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="651" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtMaterialNameE" runat="server" /></td></tr>
            <tr><td>单价</td><td><cc1:CtlNumber ID="nmUnitPrice" runat="server" /></td></tr>
            <tr><td>计重方式</td><td><cc1:CtlConst ID="ctTolWtType" runat="server" ConstType="9000610" /></td></tr>
            <tr><td>包装单位</td><td><cc1:CtlMT ID="mtPackageStyle" runat="server" /></td></tr>
            <tr><td>进价</td><td><cc1:CtlNumber ID="nmPriceBuy" runat="server" /></td></tr>
            <tr><td>售价</td><td><cc1:CtlNumber ID="nmPriceSale" runat="server" /></td></tr>
            <tr><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>大单位</td><td><cc1:CtlText ID="txtBUName" runat="server" /></td></tr>
            <tr><td>最小包装数</td><td><cc1:CtlNumber ID="nmMinCount" runat="server" /></td></tr>
            <tr><td>小单位</td><td><cc1:CtlText ID="txtSBUName" runat="server" /></td></tr>
            <tr><td>小组</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td></tr>
            <tr><td>库存上限</td><td><cc1:CtlNumber ID="nmAlertMax" runat="server" /></td></tr>
            <tr><td>库存下限</td><td><cc1:CtlNumber ID="nmAlertMin" runat="server" /></td></tr>
            <tr><td>净重</td><td><cc1:CtlNumber ID="nmNetWTCount" runat="server" /></td></tr>
            <tr><td>每托件数</td><td><cc1:CtlNumber ID="nmPCSPerPallet" runat="server" /></td></tr>
            <tr><td>密度</td><td><cc1:CtlNumber ID="nmDensity" runat="server" /></td></tr>
            <tr><td>体积</td><td><cc1:CtlNumber ID="nmVOLCount" runat="server" /></td></tr>
            <tr><td>长</td><td><cc1:CtlNumber ID="nmLenCount" runat="server" /></td></tr>
            <tr><td>宽</td><td><cc1:CtlNumber ID="nmWidCount" runat="server" /></td></tr>
            <tr><td>高</td><td><cc1:CtlNumber ID="nmHeiCount" runat="server" /></td></tr>
            <tr><td>保质天数</td><td><cc1:CtlNumber ID="nmKeepDay" runat="server" /></td></tr>
            <tr><td>默认库位</td><td><cc1:CtlText ID="txtMatLocationNo" runat="server" /></td></tr>
            <tr><td>HS编码</td><td><cc1:CtlText ID="txtMatHSCode" runat="server" /></td></tr>
            <tr><td>原产国</td><td><cc1:CtlMT ID="mtMatCountryNo" runat="server" /></td></tr>
            <tr><td>保存温度</td><td><cc1:CtlNumber ID="nmKeepTempliture" runat="server" /></td></tr>
            <tr><td>包装颜色</td><td><cc1:CtlText ID="txtPackageColor" runat="server" /></td></tr>
            <tr><td>CAS号</td><td><cc1:CtlText ID="txtCASCode" runat="server" /></td></tr>
            <tr><td>业务类型</td><td><cc1:CtlConst ID="ctBizType" runat="server" ConstType="9000613" /></td></tr>
            <tr><td>风险管理</td><td><cc1:CtlConst ID="ctRiskManagement" runat="server" ConstType="9000614" /></td></tr>
            <tr><td>运输条件</td><td><cc1:CtlText ID="txtTranceCondition" runat="server" /></td></tr>
            <tr><td>可混包</td><td><cc1:CtlConst ID="ctMixPkgFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>混装类型</td><td><cc1:CtlConst ID="ctMixPackageType" runat="server" ConstType="9000616" /></td></tr>
            <tr><td>计量单位</td><td><cc1:CtlConst ID="ctUnitType" runat="server" ConstType="9000609" /></td></tr>
            <tr><td>UN编号</td><td><cc1:CtlText ID="txtUNNO" runat="server" /></td></tr>
            <tr><td>报关类型</td><td><cc1:CtlConst ID="ctCustomType" runat="server" ConstType="9000612" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td>拣货位上限</td><td><cc1:CtlNumber ID="nmAlertPickMax" runat="server" /></td></tr>
            <tr><td>货物描述</td><td><cc1:CtlText ID="txtCargoDesc" runat="server" Rows="3" /></td></tr>
            <tr><td>物料类别</td><td><cc1:CtlCheckList ID="chMaterialType" runat="server" ConstType="49" /></td></tr>
            <tr><td>毛重</td><td><cc1:CtlNumber ID="nmWTCount" runat="server" /></td></tr>
            <tr><td>序列号管理</td><td><cc1:CtlConst ID="ctSeriBarCodeFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>整件标识</td><td><cc1:CtlConst ID="ctWholeFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>拣货位下限</td><td><cc1:CtlNumber ID="nmAlertPickMin" runat="server" /></td></tr>
            <tr><td>级别</td><td><cc1:CtlConst ID="ctSubLevel" runat="server" ConstType="9000611" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIndex" runat="server" /></td></tr>
            <tr><td>贸易商代码</td><td><cc1:CtlText ID="txtTraderCode" runat="server" /></td></tr>
            <tr><td>包装编号</td><td><cc1:CtlText ID="txtPackageNo" runat="server" /></td></tr>
            <tr><td>每托数量</td><td><cc1:CtlNumber ID="nmPalletCount" runat="server" /></td></tr>
            <tr><td>拣货标识</td><td><cc1:CtlConst ID="ctPickFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>物料编号</td><td><cc1:CtlMT ID="mtMaterialNo" runat="server" MTType="651" /></td></tr>
            <tr><td>包装单价</td><td><cc1:CtlNumber ID="nmUnitPrice1" runat="server" /></td></tr>
            <tr><td>包装中文名</td><td><cc1:CtlText ID="txtPackageNameC" runat="server" /></td></tr>
            <tr><td>包装英文名</td><td><cc1:CtlText ID="txtPackageNameE" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
