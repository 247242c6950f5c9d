<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcSalesPlanRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>销售计划</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>年份</label> <cc1:CtlConst ID="ctSalesPlanYear" runat="server" ConstType="9096009" /> <label>月份</label> <cc1:CtlConst ID="ctSalesPlanMonth" runat="server" ConstType="9096010" /></div>
        <div><label>利润中心</label> <cc1:CtlMT ID="mtSalesPlansessionNo" runat="server" MTType="402" /></div>
        <div><label>计划金额</label> <cc1:CtlNumber ID="nmSalesPlanAmount" runat="server" /> <label>计划毛利</label> <cc1:CtlNumber ID="nmSalesPlanMarginAcount" runat="server" /></div>
        <div><label>有效标识</label> <cc1:CtlConst ID="ctvalidflag" runat="server" ConstType="9000101" /></div>
        <div><label>制单人</label> <cc1:CtlMT ID="mtSalesPlanMakingPersonNo" runat="server" MTType="1" /> <label>制单日期</label> <cc1:CtlDate ID="dtSalesPlanMakingDate" runat="server" /></div>
        <div><label>修改人</label> <cc1:CtlMT ID="mtSalesPlanLastPersonNo" runat="server" MTType="1" /> <label>修改日期</label> <cc1:CtlDate ID="dtSalesPlanLastDate" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <input type="button" id="BtnCopy" runat="server" value="复制" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
