<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BCOrderRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>条码打印单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>BCOrderFlowNo: <cc1:CtlText ID="txtBCOrderFlowNo" runat="server" /></div>
        <div>BCOrderObjectNo: <cc1:CtlMT ID="mtBCOrderObjectNo" runat="server" MTType="7" /></div>
        <div>BCOrderCargoNo: <cc1:CtlMT ID="mtBCOrderCargoNo" runat="server" MTType="1600" /></div>
        <div>BCOrderCode: <cc1:CtlText ID="txtBCOrderCode" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>BCOrderDate: <cc1:CtlDate ID="dtBCOrderDate" runat="server" /></div>
        <div>BCOrderOverFlag: <cc1:CtlConst ID="ctBCOrderOverFlag" runat="server" ConstType="9000105" /></div>
        <div>BCOrderOverPersonNo: <cc1:CtlMT ID="mtBCOrderOverPersonNo" runat="server" MTType="1" /></div>
        <div>BCOrderOverDate: <cc1:CtlDate ID="dtBCOrderOverDate" runat="server" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>BCOrderNote: <cc1:CtlText ID="txtBCOrderNote" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>MakeCount: <cc1:CtlNumber ID="nmMakeCount" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新建" />
    </form>
</body>
</html>
