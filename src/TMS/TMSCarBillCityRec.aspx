<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarBillCityRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>市内运单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>内部编号</td><td><cc1:CtlText ID="txtCarBillFlowNo" runat="server" /></td><td>车次编号</td><td><cc1:CtlText ID="txtCarBillCode" runat="server" /></td></tr>
            <tr><td>条码</td><td><cc1:CtlText ID="txtCarBillBarCode" runat="server" /></td><td>状态</td><td><cc1:CtlConst ID="ctCarBillStatus" runat="server" ConstType="9001906" /></td></tr>
            <tr><td>运单类型</td><td><cc1:CtlConst ID="ctCarBillType" runat="server" ConstType="9014001" /></td><td>执行者类别</td><td><cc1:CtlConst ID="ctCarBillOpType" runat="server" ConstType="9014004" /></td></tr>
            <tr><td>承运商</td><td><cc1:CtlMT ID="mtTruckCarrierNo" runat="server" MTType="7" /></td><td>线路</td><td><cc1:CtlMT ID="mtCarBillLinerNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlText ID="txtTruckContact" runat="server" /></td><td>电话</td><td><cc1:CtlText ID="txtTruckTel" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtTruckEmail" runat="server" /></td><td>操作员</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td></tr>
            <tr><td>车牌号</td><td><cc1:CtlMT ID="txtCarCode" runat="server" /></td><td>车型</td><td><cc1:CtlMT ID="mtCarTypeNo" runat="server" /></td></tr>
            <tr><td>车厢号</td><td><cc1:CtlMT ID="txtCarBodyCode" runat="server" /></td><td>封条号</td><td><cc1:CtlText ID="txtCarSealCode" runat="server" /></td></tr>
            <tr><td>司机</td><td><cc1:CtlMT ID="txtDriverNo" runat="server" MTType="1" /></td><td>司机电话</td><td><cc1:CtlText ID="txtDriverMobile" runat="server" /></td></tr>
            <tr><td>成本费用组</td><td><cc1:CtlMT ID="mtCostFeeGrpNo" runat="server" MTType="700" /></td><td>总件数</td><td><cc1:CtlNumber ID="nmCarTotalQty" runat="server" /></td></tr>
            <tr><td>总重量</td><td><cc1:CtlNumber ID="nmCarTotalWT" runat="server" /></td><td>总体积</td><td><cc1:CtlNumber ID="nmCarTotalVol" runat="server" /></td></tr>
            <tr><td>总包装数</td><td><cc1:CtlNumber ID="nmCarTotalPkg" runat="server" /></td><td>预计发车</td><td><cc1:CtlDate ID="dtCarPreDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>实际发车</td><td><cc1:CtlDate ID="dtCarActDepartDate" runat="server" ShowTime="true" /></td><td>预计到达</td><td><cc1:CtlDate ID="dtCarPreArrDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>实际到达</td><td><cc1:CtlDate ID="dtCarActArrDate" runat="server" ShowTime="true" /></td><td>标准里程</td><td><cc1:CtlNumber ID="nmDistanceStd" runat="server" /></td></tr>
            <tr><td>实际里程</td><td><cc1:CtlNumber ID="nmDistanceReal" runat="server" /></td><td>标准油耗</td><td><cc1:CtlNumber ID="nmOilStd" runat="server" /></td></tr>
            <tr><td>实际油耗</td><td><cc1:CtlNumber ID="nmOilReal" runat="server" /></td><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>办理要求</td><td colspan="3"><cc1:CtlText ID="txtCarBillNote" runat="server" Rows="3" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
