<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>运输订单</title>
    <script type="text/javascript">
        // 运输方式变更：零担（1）按计费重量计费，整车清零计费重量
        function VANTypeChange() { var v = document.getElementById('ctVANtype').value; var w = document.getElementById('nmNewWtCount'); if (w && v != '1') w.value = '0'; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>订单号</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td><td>客户单号</td><td><cc1:CtlText ID="txtSubOderBillCode" runat="server" /></td><td>客户编码</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td></tr>
            <tr><td>订单状态</td><td><cc1:CtlConst ID="ctOrderBillStatusType" runat="server" ConstType="8800001" /></td><td>所属公司</td><td><cc1:CtlMT ID="mtClassNo" runat="server" MTType="400" /></td><td>分部</td><td><cc1:CtlMT ID="mtSubDepNo" runat="server" MTType="400" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td><td>科室</td><td><cc1:CtlMT ID="mtSectionNo" runat="server" MTType="401" /></td><td>报价单号</td><td><cc1:CtlText ID="txtQuoteNo" runat="server" /></td></tr>
            <tr><td>运输方式</td><td><cc1:CtlConst ID="ctVANtype" runat="server" ConstType="9001705" /></td><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td><td>结算客户</td><td><cc1:CtlMT ID="mtSubCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>项目</td><td><cc1:CtlMT ID="mtAgentNo" runat="server" /></td><td>联系人</td><td><cc1:CtlMT ID="mtContactor" runat="server" /></td><td>电话</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>传真</td><td><cc1:CtlText ID="txtFax" runat="server" /></td><td>普货/危险品</td><td><cc1:CtlConst ID="ctSubPayModeType" runat="server" ConstType="9000613" /></td><td>业务类型</td><td><cc1:CtlConst ID="ctOperateType" runat="server" ConstType="9000809" /></td></tr>
            <tr><td>发货日期</td><td><cc1:CtlDate ID="dtShippingDate" runat="server" /></td><td>客服</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td><td>进出口</td><td><cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" /></td></tr>
            <tr><td>签收日期</td><td><cc1:CtlDate ID="dtPortOverDate" runat="server" ShowTime="true" /></td><td>信用额度</td><td><cc1:CtlNumber ID="nmDebitCount" runat="server" /></td><td>车次</td><td><cc1:CtlText ID="txtVessleCode" runat="server" /></td></tr>
            <tr><td>操作仓</td><td><cc1:CtlMT ID="mtOpWare" runat="server" MTType="503" /></td><td>推送标记</td><td><cc1:CtlCheckList ID="CtlSingleType" runat="server" ConstType="8800003" /></td><td>交货方式</td><td><cc1:CtlCheckList ID="clMBLDeliveryType" runat="server" ConstType="8800004" /></td></tr>
            <tr><td>承运商</td><td><cc1:CtlMT ID="mtFixCarrierNo" runat="server" MTType="7" /></td><td>线路</td><td><cc1:CtlMT ID="mtNotifier2" runat="server" MTType="1503" /></td><td>费用模板</td><td><cc1:CtlMT ID="mtCusAgentNo" runat="server" MTType="700" /></td></tr>
            <tr><td>到达日期</td><td><cc1:CtlDate ID="dtArrivedate" runat="server" ShowTime="true" /></td><td>费用锁定</td><td><cc1:CtlConst ID="ctLockFeeFlag" runat="server" ConstType="9000105" /></td><td>实际发车</td><td><cc1:CtlDate ID="dtTrcATDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>收货单位</td><td><cc1:CtlMT ID="mtConsigneePNo" runat="server" MTType="7" /></td><td>提货点</td><td><cc1:CtlMT ID="mtShipperNo" runat="server" MTType="1700" /></td><td>单证类型</td><td><cc1:CtlConst ID="ctFixDocType" runat="server" ConstType="9000600" /></td></tr>
            <tr><td>要求提货日期</td><td><cc1:CtlDate ID="dtFixShippingDate" runat="server" /></td><td>提货联系人</td><td><cc1:CtlMT ID="txtShipperPersonNo" runat="server" MTType="652" /></td><td>实际发货人</td><td><cc1:CtlText ID="txtActShipperNo" runat="server" /></td></tr>
            <tr><td>发货电话</td><td><cc1:CtlText ID="txtShipperTel" runat="server" /></td><td>发货传真</td><td><cc1:CtlText ID="txtShipperFax" runat="server" /></td><td>入库日期</td><td><cc1:CtlDate ID="dtStockDate" runat="server" /></td></tr>
            <tr><td>提货省</td><td><cc1:CtlMT ID="mtLoadProvinceNo" runat="server" /></td><td>提货市</td><td><cc1:CtlMT ID="mtLoadCityNo" runat="server" /></td><td>提货区</td><td><cc1:CtlMT ID="mtLoadAreaNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>起运站</td><td><cc1:CtlMT ID="mtFinPortNo" runat="server" MTType="1702" /></td><td>中转站</td><td><cc1:CtlMT ID="mtDepPortNo" runat="server" MTType="1702" /></td><td>提货地址</td><td><cc1:CtlText ID="txtShipper" runat="server" /></td></tr>
            <tr><td>仓储备注</td><td><cc1:CtlText ID="txtStockNote" runat="server" /></td><td>收货点</td><td><cc1:CtlMT ID="mtConsigneeNo" runat="server" MTType="1700" /></td><td>单证序号</td><td><cc1:CtlConst ID="ctFixDocIndex" runat="server" /></td></tr>
            <tr><td>要求到达日期</td><td><cc1:CtlDate ID="dtFixArriveDate" runat="server" /></td><td>收货联系人</td><td><cc1:CtlMT ID="txtConsigneePerson" runat="server" MTType="652" /></td><td>实际收货人</td><td><cc1:CtlText ID="txtActConsigneeNo" runat="server" /></td></tr>
            <tr><td>收货电话</td><td><cc1:CtlText ID="txtConsigneeTel" runat="server" /></td><td>收货邮件</td><td><cc1:CtlText ID="txtConsigneeFax" runat="server" /></td><td>出库日期</td><td><cc1:CtlDate ID="dtStockOutDate" runat="server" /></td></tr>
            <tr><td>收货省</td><td><cc1:CtlMT ID="mtDestProvinceNo" runat="server" /></td><td>收货市</td><td><cc1:CtlMT ID="mtDestCityNo" runat="server" /></td><td>收货区</td><td><cc1:CtlMT ID="mtDestAreaNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>货源地</td><td><cc1:CtlMT ID="mtCargoSource" runat="server" MTType="1702" /></td><td>目的地</td><td><cc1:CtlMT ID="mtDestination" runat="server" MTType="1702" /></td><td>收货地址</td><td><cc1:CtlText ID="txtConsignee" runat="server" /></td></tr>
            <tr><td>收货备注</td><td><cc1:CtlText ID="txtMBLNote" runat="server" /></td><td>重量</td><td><cc1:CtlNumber ID="nmCargoItemWT" runat="server" /></td><td>件数</td><td><cc1:CtlNumber ID="nmCargoItemQty" runat="server" /></td></tr>
            <tr><td>体积</td><td><cc1:CtlNumber ID="nmVolumnCount" runat="server" /></td><td>计费重量</td><td><cc1:CtlNumber ID="nmNewWtCount" runat="server" /></td><td>订单备注</td><td><cc1:CtlText ID="txtOrderBillNote" runat="server" /></td></tr>
            <tr><td>条码</td><td><cc1:CtlText ID="txtMBarCode" runat="server" /></td><td>销售</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td><td>回单号</td><td><cc1:CtlText ID="txtOrderAgentNo" runat="server" /></td></tr>
            <tr><td>回单人</td><td><cc1:CtlMT ID="mtWebMBLPersonNo" runat="server" MTType="1" /></td><td>回单日期</td><td><cc1:CtlDate ID="dtWebMBLDate" runat="server" ShowTime="true" /></td><td>回单备注</td><td><cc1:CtlText ID="txtTrcMBadNote" runat="server" /></td></tr>
        </table>
        <table>
            <tr><td>节点1 接单</td><td><cc1:CtlConst ID="ctOrderNode1Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode1PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode1Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNodeActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点2 提货请求</td><td><cc1:CtlConst ID="ctOrderNode2Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode2PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode2Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode2ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点3 装车</td><td><cc1:CtlConst ID="ctOrderNode3Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode3PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode3Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode3ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点4 发车</td><td><cc1:CtlConst ID="ctOrderNode4Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode4PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode4Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode4ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点5 在途</td><td><cc1:CtlConst ID="ctOrderNode5Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode5PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode5Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode5ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点6 到站</td><td><cc1:CtlConst ID="ctOrderNode6Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode6PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode6Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode6ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点7 干线到达</td><td><cc1:CtlConst ID="ctOrderNode7Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode7PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode7Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode7ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点8 配送</td><td><cc1:CtlConst ID="ctOrderNode8Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode8PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode8Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode8ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点9 签收</td><td><cc1:CtlConst ID="ctOrderNode9Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode9PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode9Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode9ActualDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>节点10 完成</td><td><cc1:CtlConst ID="ctOrderNode10Flag" runat="server" ConstType="9000105" /></td><td>操作人</td><td><cc1:CtlMT ID="mtOrderNode10PersonNo" runat="server" MTType="1" /></td><td>日期</td><td><cc1:CtlDate ID="dtOrderNode10Date" runat="server" ShowTime="true" /></td><td>实际日期</td><td><cc1:CtlDate ID="dtOrderNode10ActualDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" />
            <input type="button" id="BtnCommit" runat="server" value="受理" /> <input type="button" id="BtnOrderPush" runat="server" value="推送" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
