<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSCustomDocRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>单证</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlText ID="txtMasterCode" runat="server" />
            <cc1:CtlText ID="txtOrderBillID" runat="server" />
            <cc1:CtlText ID="txtHBillID" runat="server" />
            <cc1:CtlText ID="txtCustomDocCode" runat="server" />
            <cc1:CtlNumber ID="nmTariff" runat="server" />
            <cc1:CtlMT ID="mtCustomDocNo" runat="server" MTType="1701" />
            <cc1:CtlMT ID="mtLatestPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtLatestDate" runat="server" />
            <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtMakingDate" runat="server" />
            <cc1:CtlText ID="txtPOSONO" runat="server" />
            <cc1:CtlText ID="txtUNO" runat="server" />
            <cc1:CtlNumber ID="nmTaxDuty" runat="server" />
            <cc1:CtlMT ID="mtExpressCorp" runat="server" MTType="7" />
            <cc1:CtlText ID="txtExpressCode" runat="server" />
            <cc1:CtlText ID="txtDoc1Note" runat="server" />
            <cc1:CtlText ID="txtCusDocNumber" runat="server" />
            <cc1:CtlNumber ID="nmconsumption" runat="server" />
            <cc1:CtlNumber ID="nmSpecialtariff" runat="server" />
            <cc1:CtlConst ID="ctCommitFlag" runat="server" ConstType="9000105" />
            <cc1:CtlDate ID="dtCommitDate" runat="server" />
            <cc1:CtlMT ID="mtCommitPersonNo" runat="server" MTType="1" />
            <cc1:CtlConst ID="ctReturnFlag" runat="server" ConstType="9000105" />
            <cc1:CtlDate ID="dtReturnDate" runat="server" />
            <cc1:CtlMT ID="mtReturnPersonNo" runat="server" MTType="1" />
            <cc1:CtlConst ID="ctOverFlag" runat="server" ConstType="9000105" />
            <cc1:CtlDate ID="dtOverDate" runat="server" />
            <cc1:CtlMT ID="mtOverPersonNo" runat="server" MTType="1" />
            <cc1:CtlConst ID="ctGrantFlag" runat="server" ConstType="9000105" />
            <cc1:CtlDate ID="dtGrantDate" runat="server" />
            <cc1:CtlMT ID="mtGrantPersonNo" runat="server" MTType="1" />
            <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
