<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSCustomerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>报关报检</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlConst ID="ctCustomDestType" runat="server" ConstType="9001707" />
            <cc1:CtlConst ID="ctCustomType" runat="server" ConstType="9001708" />
            <cc1:CtlConst ID="ctCustomResultType" runat="server" ConstType="9001709" />
            <cc1:CtlText ID="txtReleaseCode" runat="server" />
            <cc1:CtlMT ID="mtCustomAgentNo" runat="server" MTType="7" />
            <cc1:CtlMT ID="mtCheckAgentNo" runat="server" MTType="7" />
            <cc1:CtlText ID="txtCustomDocCode" runat="server" />
            <cc1:CtlText ID="txtCheckDocCode" runat="server" />
            <cc1:CtlMT ID="mtCustomStaffNo" runat="server" MTType="1" />
            <cc1:CtlMT ID="mtCheckStaffNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtEDISendDate" runat="server" ShowTime="true" />
            <cc1:CtlMT ID="mtCustomDeClearPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomDeClearDate" runat="server" />
            <cc1:CtlMT ID="mtQuaClearPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtQuaClearDate" runat="server" />
            <cc1:CtlMT ID="mtCustomsInsPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomsInsDate" runat="server" />
            <cc1:CtlMT ID="mtQuaCheckPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtQuaCheckDate" runat="server" />
            <cc1:CtlMT ID="mtCustomRelPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomRelDate" runat="server" />
            <cc1:CtlMT ID="mtQuaRelPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtQuaRelDate" runat="server" />
            <cc1:CtlMT ID="mtCustomClearPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomClearDate" runat="server" />
            <cc1:CtlMT ID="mtOrdersPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtOrdersDate" runat="server" />
            <cc1:CtlMT ID="mtChaOrdersPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtChaOrdersDate" runat="server" />
            <cc1:CtlMT ID="mtDelOrderPerNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtDelOrderDate" runat="server" />
            <cc1:CtlMT ID="mtCustomRatePersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomRateDate" runat="server" />
            <cc1:CtlMT ID="mtCustomRatePayPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtCustomRatePayDate" runat="server" />
            <cc1:CtlText ID="txtCustomsNote" runat="server" />
            <cc1:CtlText ID="txtInspectionNote" runat="server" />
            <cc1:CtlText ID="txtElectronRelNews" runat="server" />
            <cc1:CtlText ID="txtCustomRequire" runat="server" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
