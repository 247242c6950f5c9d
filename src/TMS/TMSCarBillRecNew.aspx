<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSCarBillRecNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head><meta charset="utf-8" /><title>派车单</title></head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>派车单号</td><td><cc1:CtlText ID="txtCarBillCode" runat="server" /></td><td>车牌号</td><td><cc1:CtlText ID="txtCarCode" runat="server" /></td></tr>
            <tr><td>状态</td><td><cc1:CtlConst ID="ctCarBillStatus" runat="server" ConstType="9001906" /></td><td>承运商</td><td><cc1:CtlMT ID="mtTruckCarrierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>司机1</td><td><cc1:CtlMT ID="txtDriverName1" runat="server" /></td><td>司机2</td><td><cc1:CtlMT ID="txtDriverName2" runat="server" /></td></tr>
            <tr><td>司机电话</td><td><cc1:CtlText ID="txtDriverMobile" runat="server" /></td><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>装货地址</td><td><cc1:CtlText ID="txtLoadAddress" runat="server" /></td><td>目的地址</td><td><cc1:CtlText ID="txtDestAddress" runat="server" /></td></tr>
            <tr><td>预计发车</td><td><cc1:CtlDate ID="dtCarPreDepartDate" runat="server" ShowTime="true" /></td><td>实际发车</td><td><cc1:CtlDate ID="dtCarActDepartDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>标准里程</td><td><cc1:CtlNumber ID="nmDistanceStd" runat="server" /></td><td>实际里程</td><td><cc1:CtlNumber ID="nmDistanceReal" runat="server" /></td></tr>
            <tr><td>起始表数</td><td><cc1:CtlNumber ID="nmMeterStart" runat="server" /></td><td>结束表数</td><td><cc1:CtlNumber ID="nmMeterEnd" runat="server" /></td></tr>
            <tr><td>标准油耗</td><td><cc1:CtlNumber ID="nmOilStd" runat="server" /></td><td>实际油耗</td><td><cc1:CtlNumber ID="nmOilReal" runat="server" /></td></tr>
            <tr><td>备注</td><td colspan="3"><cc1:CtlText ID="txtCarBillNote" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" ShowTime="true" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /> <input type="button" id="BtnNew" runat="server" value="新增" /></div>
        <cc1:CtlListView ID="Ctllistview1" runat="server" Visible="false" />
    </form>
</body>
</html>
