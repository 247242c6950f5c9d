<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title><%= TitleName %></title>
    <script type="text/javascript" src="../FMSFee.js"></script>
    <script type="text/javascript">
        // The car's steps (TMSLoadingOver: 1 loaded at the site, 3 signed, 4 done) open on this bill.
        function CarBillNode(lType) {
            var lKey = '<%= m_lKeyID %>';
            if (lKey == '0') { alert('请先保存运单'); return; }
            window.open('TMSLoadingOver.aspx?NodeType=' + lType + '&TrkCarBillID=' + lKey, '_blank');
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <h3><%= TitleName %></h3>
        <table>
            <tr><td>运单编号</td><td><cc1:CtlText ID="txtCarBillFlowNo" runat="server" /></td><td>车次编号</td><td><cc1:CtlText ID="txtCarBillCode" runat="server" /></td></tr>
            <tr><td>条码</td><td><cc1:CtlText ID="txtCarBillBarCode" runat="server" /></td><td>状态</td><td><cc1:CtlConst ID="ctCarBillStatus" runat="server" ConstType="9001906" /></td></tr>
            <tr><td>运单类型</td><td><cc1:CtlConst ID="ctCarBillType" runat="server" ConstType="9014001" /></td><td>执行者类别</td><td><cc1:CtlConst ID="ctCarBillOpType" runat="server" ConstType="9014004" /></td></tr>
            <tr><td>内部类型</td><td><cc1:CtlConst ID="ctCarBillInnerType" runat="server" ConstType="9014006" /></td><td>推送状态</td><td><cc1:CtlConst ID="ctCarAirSeaType" runat="server" ConstType="9014005" /></td></tr>
            <tr><td>承运商</td><td><cc1:CtlMT ID="mtTruckCarrierNo" runat="server" MTType="7" /></td><td>线路</td><td><cc1:CtlMT ID="mtCarBillLinerNo" runat="server" MTType="1503" /></td></tr>
            <tr><td>线路类型</td><td><cc1:CtlConst ID="ctCarBillLinerType" runat="server" ConstType="9014002" /></td><td>运输方式</td><td><cc1:CtlConst ID="ctReceiptType" runat="server" ConstType="9001705" /></td></tr>
            <tr><td>联系人</td><td><cc1:CtlText ID="txtTruckContact" runat="server" /></td><td>电话</td><td><cc1:CtlText ID="txtTruckTel" runat="server" /></td></tr>
            <tr><td>邮箱</td><td><cc1:CtlText ID="txtTruckEmail" runat="server" /></td><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>操作员</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td><td>站点</td><td><cc1:CtlMT ID="mtCarBillSiteNo" runat="server" MTType="1500" /></td></tr>
            <tr><td>装货地</td><td><cc1:CtlMT ID="mtLocLoadNo" runat="server" MTType="1500" /></td><td>卸货地</td><td><cc1:CtlMT ID="mtLocDestNo" runat="server" MTType="1500" /></td></tr>
            <tr><td>成本费用组</td><td><cc1:CtlMT ID="mtCostFeeGrpNo" runat="server" MTType="700" /></td><td>承运商费用组</td><td><cc1:CtlMT ID="mtOPNote" runat="server" MTType="700" /></td></tr>
            <tr><td>车牌号</td><td><cc1:CtlMT ID="txtCarCode" runat="server" /></td><td>车型</td><td><cc1:CtlConst ID="ctCarTypeNo" runat="server" ConstType="9014003" /></td></tr>
            <tr><td>车厢号</td><td><cc1:CtlMT ID="txtCarBodyCode" runat="server" /></td><td>封条号</td><td><cc1:CtlText ID="txtCarSealCode" runat="server" /></td></tr>
            <tr><td>司机</td><td><cc1:CtlMT ID="txtDriverNo" runat="server" MTType="1" /></td><td>司机电话</td><td><cc1:CtlText ID="txtDriverMobile" runat="server" /></td></tr>
            <tr><td>副驾驶</td><td><cc1:CtlMT ID="txtSubDriverNo" runat="server" MTType="1" /></td><td>押运员</td><td><cc1:CtlMT ID="txtEscortNo" runat="server" MTType="1" /></td></tr>
            <tr><td>GPS位置</td><td><cc1:CtlText ID="txtGPSLocation" runat="server" /></td><td>路况</td><td><cc1:CtlCheckList ID="clCarRoadType" runat="server" ConstType="9014007" /></td></tr>
            <tr><td>总件数</td><td><cc1:CtlNumber ID="nmCarTotalQty" runat="server" /></td><td>总重量</td><td><cc1:CtlNumber ID="nmCarTotalWT" runat="server" /></td></tr>
            <tr><td>总体积</td><td><cc1:CtlNumber ID="nmCarTotalVol" runat="server" /></td><td>总包装数</td><td><cc1:CtlNumber ID="nmCarTotalPkg" runat="server" /></td></tr>
            <tr><td>预计出库</td><td><cc1:CtlDate ID="dtCarPreOutStkDate" runat="server" ShowTime="true" /></td><td>预计发车</td><td><cc1:CtlDate ID="dtCarPreDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>实际发车</td><td><cc1:CtlDate ID="dtCarActDepartDate" runat="server" ShowTime="true" /></td><td>预计到达</td><td><cc1:CtlDate ID="dtCarPreArrDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>实际到达</td><td><cc1:CtlDate ID="dtCarActArrDate" runat="server" ShowTime="true" /></td><td>时效(小时)</td><td><cc1:CtlNumber ID="nmTimeLimitCount" runat="server" /></td></tr>
            <tr><td>标准里程</td><td><cc1:CtlNumber ID="nmDistanceStd" runat="server" /></td><td>实际里程</td><td><cc1:CtlNumber ID="nmDistanceReal" runat="server" /></td></tr>
            <tr><td>起始表数</td><td><cc1:CtlNumber ID="nmMeterStart" runat="server" /></td><td>结束表数</td><td><cc1:CtlNumber ID="nmMeterEnd" runat="server" /></td></tr>
            <tr><td>标准油耗</td><td><cc1:CtlNumber ID="nmOilStd" runat="server" /></td><td>实际油耗</td><td><cc1:CtlNumber ID="nmOilReal" runat="server" /></td></tr>
            <tr><td>用车小时</td><td><cc1:CtlNumber ID="nmUseHourCount" runat="server" /></td><td>回单号</td><td><cc1:CtlText ID="txtReceiptCode" runat="server" /></td></tr>
            <tr><td>配载</td><td><cc1:CtlConst ID="ctStowageFlag" runat="server" ConstType="9000105" /></td><td>配载人</td><td><cc1:CtlMT ID="mtStowagePersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>配载日期</td><td><cc1:CtlDate ID="dtStowageDate" runat="server" ShowTime="true" /></td><td>完结</td><td><cc1:CtlConst ID="ctCarOverFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>完结人</td><td><cc1:CtlMT ID="mtCarOverPersonNo" runat="server" MTType="1" /></td><td>完结日期</td><td><cc1:CtlDate ID="dtCarOverDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>预约</td><td><cc1:CtlConst ID="ctReserveFlag" runat="server" ConstType="9000105" /></td><td>预约日期</td><td><cc1:CtlDate ID="dtReserveDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>预约人</td><td><cc1:CtlMT ID="mtReservePersonNo" runat="server" MTType="1" /></td><td>预约号</td><td><cc1:CtlText ID="txtReserveCode" runat="server" /></td></tr>
            <tr><td>预约次数</td><td><cc1:CtlNumber ID="nmReserveNum" runat="server" /></td><td>预约备注</td><td><cc1:CtlText ID="txtReserveNote" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>办理要求</td><td colspan="3"><cc1:CtlText ID="txtCarBillNote" runat="server" Rows="3" /></td></tr>
        </table>
        <table>
            <tr><th>节点</th><th>完成</th><th>操作人</th><th>计划时间</th><th>实际时间</th></tr>
            <tr><td>下单</td><td><cc1:CtlConst ID="ctOrderNode1Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode1PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode1Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNodeActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>调度</td><td><cc1:CtlConst ID="ctOrderNode2Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode2PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode2Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode2ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>装车</td><td><cc1:CtlConst ID="ctOrderNode3Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode3PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode3Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode3ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>发车</td><td><cc1:CtlConst ID="ctOrderNode4Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode4PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode4Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode4ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>在途</td><td><cc1:CtlConst ID="ctOrderNode5Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode5PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode5Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode5ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>到站</td><td><cc1:CtlConst ID="ctOrderNode6Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode6PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode6Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode6ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>到达</td><td><cc1:CtlConst ID="ctOrderNode7Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode7PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode7Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode7ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>签收</td><td><cc1:CtlConst ID="ctOrderNode8Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode8PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode8Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode8ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>回单</td><td><cc1:CtlConst ID="ctOrderNode9Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode9PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode9Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode9ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>完成</td><td><cc1:CtlConst ID="ctOrderNode10Flag" runat="server" ConstType="9000105" /></td><td><cc1:CtlMT ID="mtOrderNode10PersonNo" runat="server" MTType="1" /></td><td><cc1:CtlDate ID="dtOrderNode10Date" runat="server" ShowTime="true" /></td><td><cc1:CtlDate ID="dtOrderNode10ActualDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div>
            <input type="button" id="BtnSave" runat="server" value="保存" />
            <input type="button" id="ButArrival" runat="server" value="到库装车" onclick="CarBillNode(1)" />
            <input type="button" id="ButSigning" runat="server" value="签收" onclick="CarBillNode(3)" />
            <input type="button" id="ButComplete" runat="server" value="完成" onclick="CarBillNode(4)" />
            <input type="button" id="BtnPushWMSCrCode" runat="server" value="推送车牌" />
            <input type="button" id="BtnGetCBL" runat="server" value="推送运单" />
            <input type="button" id="BtnDtlCBL" runat="server" value="废弃推送" />
            <input type="button" id="BtnCanReserve" runat="server" value="取消预约" />
        </div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
