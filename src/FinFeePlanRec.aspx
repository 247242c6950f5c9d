<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FinFeePlanRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>费用计划</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>年度</label> <cc1:CtlConst ID="ctFeePlanYear" runat="server" ConstType="9096009" /> <label>月份</label> <cc1:CtlConst ID="ctFeePlanMonth" runat="server" ConstType="9096010" /></div>
        <div><label>科目</label> <cc1:CtlMT ID="mtFeeFinItemNo" runat="server" MTType="8601" /></div>
        <div><label>小组</label> <cc1:CtlMT ID="mtSessionNo" runat="server" MTType="401" /></div>
        <div><label>计划金额</label> <cc1:CtlNumber ID="nmFeePlanAmount" runat="server" /></div>
        <div><label>有效标识</label> <cc1:CtlConst ID="ctvalidflag" runat="server" ConstType="9000101" /></div>
        <div><label>制单人</label> <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /> <label>制单日期</label> <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <input type="button" id="BtnCopy" runat="server" value="复制" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
