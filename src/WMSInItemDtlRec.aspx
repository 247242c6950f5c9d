<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSInItemDtlRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>入库货物明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <div>DtlBarCode: <cc1:CtlText ID="txtDtlBarCode" runat="server" /></div>
        <div>DtlQty: <cc1:CtlNumber ID="nmDtlQty" runat="server" /></div>
        <div>DtlOutQty: <cc1:CtlNumber ID="nmDtlOutQty" runat="server" /></div>
        <div>DtlAllocateQty: <cc1:CtlNumber ID="nmDtlAllocateQty" runat="server" /></div>
        <div>CheckFlag: <cc1:CtlConst ID="ctCheckFlag" runat="server" ConstType="9002401" /></div>
        <div>CheckDate: <cc1:CtlDate ID="dtCheckDate" runat="server" /></div>
        <div>CheckPersonNo: <cc1:CtlMT ID="mtCheckPersonNo" runat="server" MTType="1" /></div>
        <div>DtlOutDate: <cc1:CtlDate ID="dtDtlOutDate" runat="server" /></div>
        <div>DtlMKDate: <cc1:CtlDate ID="dtDtlMKDate" runat="server" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>DtlOutPreDate: <cc1:CtlDate ID="dtDtlOutPreDate" runat="server" /></div>
        <div>ProductionDate: <cc1:CtlDate ID="dtProductionDate" runat="server" /></div>
        <div>ItemWeight: <cc1:CtlNumber ID="nmItemWeight" runat="server" /></div>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
