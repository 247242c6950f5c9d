<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOPMoveOrderRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>移库单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>InventoryCode: <cc1:CtlText ID="txtInventoryCode" runat="server" /></div>
        <div>DepartmentNo: <cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></div>
        <div>InventoryDate: <cc1:CtlDate ID="dtInventoryDate" runat="server" /></div>
        <div>InventoryPersonNo: <cc1:CtlMT ID="mtInventoryPersonNo" runat="server" MTType="1" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>OverFlag: <cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" /></div>
        <div>OverDate: <cc1:CtlDate ID="dtOverDate" runat="server" /></div>
        <div>OverPersonNo: <cc1:CtlMT ID="mtOverPersonNo" runat="server" MTType="1" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>Note: <cc1:CtlText ID="txtNote" runat="server" /></div>
        <div>InventoryBarCode: <cc1:CtlText ID="txtInventoryBarCode" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <cc1:CtlTabExt ID="ctlTab1" runat="server" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
