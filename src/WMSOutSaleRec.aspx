<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSOutSaleRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>货权转移</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <div>OutSaleCode: <cc1:CtlText ID="txtOutSaleCode" runat="server" /></div>
        <div>OpType: <cc1:CtlConst ID="ctOpType" runat="server" ConstType="9002406" /></div>
        <div>OutSaleStatus: <cc1:CtlConst ID="ctOutSaleStatus" runat="server" ConstType="9002408" /></div>
        <div>OrderType: <cc1:CtlConst ID="ctOrderType" runat="server" ConstType="9002407" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>OutSaleDate: <cc1:CtlDate ID="dtOutSaleDate" runat="server" /></div>
        <div>DepartMentNo: <cc1:CtlMT ID="mtDepartMentNo" runat="server" MTType="400" /></div>
        <div>StoragePayMode: <cc1:CtlConst ID="ctStoragePayMode" runat="server" ConstType="9002405" /></div>
        <div>IsPayFlag: <cc1:CtlConst ID="ctIsPayFlag" runat="server" ConstType="9002409" /></div>
        <div>OutSaleBarCode: <cc1:CtlText ID="txtOutSaleBarCode" runat="server" /></div>
        <div>CustomerFromNo: <cc1:CtlMT ID="mtCustomerFromNo" runat="server" MTType="7" /></div>
        <div>CustomerFromCode: <cc1:CtlText ID="txtCustomerFromCode" runat="server" /></div>
        <div>FeeGrpFromNo: <cc1:CtlMT ID="mtFeeGrpFromNo" runat="server" MTType="700" /></div>
        <div>CustomerToNo: <cc1:CtlMT ID="mtCustomerToNo" runat="server" MTType="7" /></div>
        <div>CustomerToCode: <cc1:CtlText ID="txtCustomerToCode" runat="server" /></div>
        <div>FeeGrpToNo: <cc1:CtlMT ID="mtFeeGrpToNo" runat="server" MTType="700" /></div>
        <div>WarehouseFromNo: <cc1:CtlMT ID="mtWarehouseFromNo" runat="server" MTType="503" /></div>
        <div>OutPayType: <cc1:CtlConst ID="ctOutPayType" runat="server" ConstType="9002405" /></div>
        <div>InPayType: <cc1:CtlConst ID="ctInPayType" runat="server" ConstType="9002405" /></div>
        <div>CheckFlag: <cc1:CtlConst ID="ctCheckFlag" runat="server" ConstType="9002401" /></div>
        <div>CheckDate: <cc1:CtlDate ID="dtCheckDate" runat="server" /></div>
        <div>CheckPersonNo: <cc1:CtlMT ID="mtCheckPersonNo" runat="server" MTType="1" /></div>
        <div>IsInDateFlag: <cc1:CtlConst ID="ctIsInDateFlag" runat="server" ConstType="9002409" /></div>
        <div>OutSaleNote: <cc1:CtlText ID="txtOutSaleNote" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
