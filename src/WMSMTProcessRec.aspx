<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSMTProcessRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>加工BOM</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <div>BomCode: <cc1:CtlText ID="txtBomCode" runat="server" /></div>
        <div>RemberCode: <cc1:CtlText ID="txtRemberCode" runat="server" /></div>
        <div>ValidFlag: <cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></div>
        <div>BomNameC: <cc1:CtlText ID="txtBomNameC" runat="server" /></div>
        <div>ProcessType: <cc1:CtlConst ID="ctProcessType" runat="server" ConstType="9001600" /></div>
        <div>BomNameE: <cc1:CtlText ID="txtBomNameE" runat="server" /></div>
        <div>PackageID: <cc1:CtlMT ID="mtPackageID" runat="server" MTType="1302" /></div>
        <div>CargoNo: <cc1:CtlMT ID="mtCargoNo" runat="server" MTType="1600" /></div>
        <div>CargoQty: <cc1:CtlNumber ID="nmCargoQty" runat="server" /></div>
        <div>CustomerNo: <cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>WareHouseNo: <cc1:CtlMT ID="mtWareHouseNo" runat="server" MTType="503" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>ProcessNote: <cc1:CtlText ID="txtProcessNote" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
