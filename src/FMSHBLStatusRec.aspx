<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSHBLStatusRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>分单状态</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label></label> <cc1:CtlConst ID="Ctlconst2" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst3" runat="server" /></div>
        <div><label>供货方式</label> <cc1:CtlConst ID="ctSupplyType" runat="server" /></div>
        <div><label>业务状态</label> <cc1:CtlConst ID="ctStatusHBillType" runat="server" /></div>
        <div><label>收款</label> <cc1:CtlConst ID="ctCashFlag" runat="server" /></div>
        <div><label>收款日期</label> <cc1:CtlDate ID="dtCashDate" runat="server" /></div>
        <div><label>锁单</label> <cc1:CtlConst ID="ctMBLCloseFlag" runat="server" /></div>
        <div><label>锁单日期</label> <cc1:CtlDate ID="dtMBLCloseDate" runat="server" /></div>
        <div><label>锁单人</label> <cc1:CtlMT ID="mtMBLClosePerNo" runat="server" /></div>
        <div><label>锁费用</label> <cc1:CtlConst ID="ctLockFeeFlag" runat="server" /></div>
        <div><label>锁费用日期</label> <cc1:CtlDate ID="dtLockFeeDate" runat="server" /></div>
        <div><label>锁费用人</label> <cc1:CtlMT ID="mtLockFeePersonNo" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst7" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate3" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT3" runat="server" /></div>
        <div><label>进出场</label> <cc1:CtlConst ID="ctIOType" runat="server" /></div>
        <div><label>进出场日期</label> <cc1:CtlDate ID="dtIODate" runat="server" /></div>
        <div><label>进出场人</label> <cc1:CtlMT ID="mtIOPerNo" runat="server" /></div>
        <div><label>审核</label> <cc1:CtlConst ID="ctChFlag" runat="server" /></div>
        <div><label>审核日期</label> <cc1:CtlDate ID="dtChDate" runat="server" /></div>
        <div><label>审核人</label> <cc1:CtlMT ID="mtChPerNo" runat="server" /></div>
        <div><label>财务确认</label> <cc1:CtlConst ID="ctFinFlag" runat="server" /></div>
        <div><label>财务确认日期</label> <cc1:CtlDate ID="dtFinDate" runat="server" /></div>
        <div><label>财务确认人</label> <cc1:CtlMT ID="mtFinPerNo" runat="server" /></div>
        <div><label>部门</label> <cc1:CtlMT ID="mtDepartmentNo" runat="server" /></div>
        <div><label>操作员</label> <cc1:CtlMT ID="mtBLOPNo" runat="server" /></div>
        <div><label>接单日期</label> <cc1:CtlDate ID="dtOrderDate" runat="server" /></div>
        <div><label>销售部门</label> <cc1:CtlMT ID="mtSDepNo" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT10" runat="server" /></div>
        <div><label>计划日期</label> <cc1:CtlDate ID="dtPlanDate" runat="server" /></div>
        <div><label>主单保存日期</label> <cc1:CtlDate ID="dtMBLSaveDate" runat="server" /></div>
        <div><label>主单新增日期</label> <cc1:CtlDate ID="dtMBLAddDate" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber6" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber1" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber2" runat="server" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
