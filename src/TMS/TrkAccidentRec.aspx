<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TrkAccidentRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <title>事故/投诉</title>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>流水号</td><td><cc1:CtlText ID="txtAcdFlowCode" runat="server" /></td><td>事件</td><td><cc1:CtlCheckList ID="CtlAcdEventNo" runat="server" ConstType="9001904" /></td></tr>
            <tr><td>描述</td><td colspan="3"><cc1:CtlText ID="txtAcdDescription" runat="server" /></td></tr>
            <tr><td>内部类型</td><td><cc1:CtlConst ID="ctAcdInnerType" runat="server" ConstType="9001901" /></td><td>状态</td><td><cc1:CtlConst ID="ctAcdStatusType" runat="server" ConstType="9001902" /></td></tr>
            <tr><td>产生方式</td><td><cc1:CtlConst ID="ctAcdGenerateType" runat="server" ConstType="9001903" /></td><td>等级</td><td><cc1:CtlConst ID="ctAcdLevel" runat="server" ConstType="9001900" /></td></tr>
            <tr><td>发生日期</td><td><cc1:CtlDate ID="dtAcdHappenDate" runat="server" ShowTime="true" /></td><td>发生地点</td><td><cc1:CtlText ID="txtAcdMakAddress" runat="server" /></td></tr>
            <tr><td>车辆派车单</td><td><cc1:CtlMT ID="ctAcdToPerson2" runat="server" MTType="1900" /></td><td>车牌号</td><td><cc1:CtlText ID="txtVehicleNo" runat="server" /></td></tr>
            <tr><td>责任人1</td><td><cc1:CtlMT ID="mtAcdToPerson1" runat="server" MTType="1" /></td><td>责任单位1</td><td><cc1:CtlText ID="txtAcdToCompany1" runat="server" /></td></tr>
            <tr><td>责任人2</td><td><cc1:CtlText ID="txtAcdToPerson2" runat="server" /></td><td>责任单位2</td><td><cc1:CtlText ID="txtAcdToCompany2" runat="server" /></td></tr>
            <tr><td>结案人</td><td><cc1:CtlMT ID="mtAcdOverPersonNo" runat="server" MTType="1" /></td><td>结案日期</td><td><cc1:CtlDate ID="dtAcdOverDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>投诉内容</td><td><cc1:CtlText ID="txtAcdComplaint" runat="server" /></td><td>投诉来源</td><td><cc1:CtlText ID="txtAcdCmpSource" runat="server" /></td></tr>
            <tr><td>扣款</td><td><cc1:CtlText ID="txtDeduction" runat="server" /></td><td>主单号</td><td><cc1:CtlText ID="txtAcdMstCode" runat="server" /></td></tr>
            <tr><td>分单号</td><td><cc1:CtlText ID="txtAcdSubCode" runat="server" /></td><td>特别说明</td><td><cc1:CtlText ID="txtxAcdSpecialNote" runat="server" /></td></tr>
            <tr><td>原因分析</td><td><cc1:CtlText ID="txtAcdAnalysis" runat="server" /></td><td>处理建议</td><td><cc1:CtlText ID="txtAcdAdvise" runat="server" /></td></tr>
            <tr><td>处理结果</td><td><cc1:CtlText ID="txtAcdResult" runat="server" /></td><td>备注</td><td><cc1:CtlText ID="txtAcdNote" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" /></div>
    </form>
</body>
</html>
