<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSTsImpStkRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>库存导入</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <div>ImpStkMainFlowNo: <cc1:CtlText ID="txtImpStkMainFlowNo" runat="server" /></div>
        <div>ImpStkMainCode: <cc1:CtlText ID="txtImpStkMainCode" runat="server" /></div>
        <div>ImpMainType: <cc1:CtlConst ID="ctImpMainType" runat="server" ConstType="9002402" /></div>
        <div>ImpMainStatus: <cc1:CtlConst ID="ctImpMainStatus" runat="server" ConstType="9002403" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>ConfirmFlag: <cc1:CtlConst ID="ctConfirmFlag" runat="server" ConstType="9002404" /></div>
        <div>ConfirmDate: <cc1:CtlDate ID="dtConfirmDate" runat="server" /></div>
        <div>ConfirmPersonNo: <cc1:CtlMT ID="mtConfirmPersonNo" runat="server" MTType="1" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>ImpMainNote: <cc1:CtlText ID="txtImpMainNote" runat="server" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
