<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderBook" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>订舱下单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>订单号</td><td><cc1:CtlText ID="txtOrderBillCode" runat="server" /></td><td>客户单号</td><td><cc1:CtlText ID="txtSubOderBillCode" runat="server" /></td><td>客户编码</td><td><cc1:CtlText ID="txtCustomerCode" runat="server" /></td></tr>
            <tr><td>订单状态</td><td><cc1:CtlConst ID="ctOrderBillStatusType" runat="server" ConstType="8800001" /></td><td>所属公司</td><td><cc1:CtlMT ID="mtClassNo" runat="server" MTType="400" /></td><td>分部</td><td><cc1:CtlMT ID="mtSubDepNo" runat="server" MTType="400" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td><td>运输方式</td><td><cc1:CtlConst ID="ctVANtype" runat="server" ConstType="9001705" /></td><td>客户</td><td><cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></td></tr>
            <tr><td>结算客户</td><td><cc1:CtlMT ID="mtSubCustomerNo" runat="server" MTType="7" /></td><td>联系人</td><td><cc1:CtlMT ID="mtContactor" runat="server" /></td><td>电话</td><td><cc1:CtlText ID="txtTel" runat="server" /></td></tr>
            <tr><td>传真</td><td><cc1:CtlText ID="txtFax" runat="server" /></td><td>客服</td><td><cc1:CtlMT ID="mtOpNo" runat="server" MTType="1" /></td><td>提货点</td><td><cc1:CtlMT ID="mtShipperNo" runat="server" MTType="1700" /></td></tr>
            <tr><td>单证类型</td><td><cc1:CtlConst ID="ctFixDocType" runat="server" ConstType="9000600" /></td><td>要求提货日期</td><td><cc1:CtlDate ID="dtFixShippingDate" runat="server" /></td><td>提货联系人</td><td><cc1:CtlText ID="txtShipperPersonNo" runat="server" /></td></tr>
            <tr><td>发货电话</td><td><cc1:CtlText ID="txtShipperTel" runat="server" /></td><td>发货传真</td><td><cc1:CtlText ID="txtShipperFax" runat="server" /></td><td>入库日期</td><td><cc1:CtlDate ID="dtStockDate" runat="server" /></td></tr>
            <tr><td>提货省</td><td><cc1:CtlMT ID="mtLoadProvinceNo" runat="server" /></td><td>提货市</td><td><cc1:CtlMT ID="mtLoadCityNo" runat="server" /></td><td>提货区</td><td><cc1:CtlMT ID="mtLoadAreaNo" runat="server" MTType="1502" /></td></tr>
            <tr><td>发货日期</td><td><cc1:CtlDate ID="dtShippingDate" runat="server" /></td><td>提货地址</td><td><cc1:CtlText ID="txtShipper" runat="server" /></td><td>仓储备注</td><td><cc1:CtlText ID="txtStockNote" runat="server" /></td></tr>
            <tr><td>收货点</td><td><cc1:CtlMT ID="mtConsigneeNo" runat="server" MTType="1700" /></td><td>单证序号</td><td><cc1:CtlConst ID="ctFixDocIndex" runat="server" /></td><td>要求到达日期</td><td><cc1:CtlDate ID="dtFixArriveDate" runat="server" /></td></tr>
            <tr><td>收货联系人</td><td><cc1:CtlText ID="txtConsigneePerson" runat="server" /></td><td>收货电话</td><td><cc1:CtlText ID="txtConsigneeTel" runat="server" /></td><td>收货邮件</td><td><cc1:CtlText ID="txtConsigneeFax" runat="server" /></td></tr>
            <tr><td>出库日期</td><td><cc1:CtlDate ID="dtStockOutDate" runat="server" /></td><td>收货省</td><td><cc1:CtlMT ID="mtDestProvinceNo" runat="server" /></td><td>收货市</td><td><cc1:CtlMT ID="mtDestCityNo" runat="server" /></td></tr>
            <tr><td>收货区</td><td><cc1:CtlMT ID="mtDestAreaNo" runat="server" MTType="1502" /></td><td>信用额度</td><td><cc1:CtlNumber ID="nmDebitCount" runat="server" /></td><td>收货地址</td><td><cc1:CtlText ID="txtConsignee" runat="server" /></td></tr>
            <tr><td>收货备注</td><td><cc1:CtlText ID="txtMBLNote" runat="server" /></td><td>件数</td><td><cc1:CtlNumber ID="nmQuantityCount" runat="server" /></td><td>重量</td><td><cc1:CtlNumber ID="nmWeightCount" runat="server" /></td></tr>
            <tr><td>体积</td><td><cc1:CtlNumber ID="nmVolumnCount" runat="server" /></td><td>计费重量</td><td><cc1:CtlNumber ID="nmNewWtCount" runat="server" /></td><td>订单备注</td><td><cc1:CtlText ID="txtOrderBillNote" runat="server" /></td></tr>
            <tr><td>条码</td><td><cc1:CtlText ID="txtMBarCode" runat="server" /></td><td>销售</td><td><cc1:CtlMT ID="mtSalesNo" runat="server" MTType="1" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
