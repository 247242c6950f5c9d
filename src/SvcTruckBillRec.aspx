<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SvcTruckBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>派车单</title>
</head>
<body>
    <form id="Form1" runat="server">
            <cc1:CtlText ID="txtTruckBillCode" runat="server" />
            <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" />
            <cc1:CtlMT ID="mtTruckCompanyNo" runat="server" />
            <cc1:CtlMT ID="mtDepartmentNo" runat="server" />
            <cc1:CtlDate ID="dtMakingDate" runat="server" />
            <cc1:CtlMT ID="mtArrangePersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtArrangeDate" runat="server" />
            <cc1:CtlMT ID="mtOverPersonNo" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtOverDate" runat="server" />
            <cc1:CtlConst ID="ctStatusTruckFlag" runat="server" ConstType="9001702" />
            <cc1:CtlText ID="txtGettingAddress" runat="server" />
            <cc1:CtlText ID="txtLoadingAddress" runat="server" />
            <cc1:CtlText ID="txtSendingAddress" runat="server" />
            <cc1:CtlText ID="txtTruckNote" runat="server" />
            <cc1:CtlText ID="txtClassNo" runat="server" />
            <cc1:CtlText ID="txtTrkLinkMan" runat="server" />
            <cc1:CtlText ID="txtTrkTel" runat="server" />
            <cc1:CtlText ID="txtTrkFax" runat="server" />
            <cc1:CtlDate ID="dtProcessFrmDate" runat="server" />
            <cc1:CtlDate ID="dtProcessToDate" runat="server" />
            <cc1:CtlText ID="txtTkContainerChar" runat="server" />
            <cc1:CtlText ID="txtTkContainerCode" runat="server" />
            <cc1:CtlText ID="txtTkSealCode" runat="server" />
            <cc1:CtlText ID="txtTruckFeeNote" runat="server" />
            <cc1:CtlText ID="txtProcessNote" runat="server" />
            <cc1:CtlText ID="txtArrangeTime" runat="server" />
            <cc1:CtlText ID="txtProcessFrmTime" runat="server" />
            <cc1:CtlText ID="txtProcessToTime" runat="server" />
            <cc1:CtlText ID="txtOverTime" runat="server" />
            <cc1:CtlMT ID="mtGetCompanyNo" runat="server" />
            <cc1:CtlMT ID="mtLoadCompanyNo" runat="server" />
            <cc1:CtlMT ID="mtSendCompanyNo" runat="server" />
            <cc1:CtlText ID="txtRetCompanyNo" runat="server" />
            <cc1:CtlText ID="txtReturnAddress" runat="server" />
            <cc1:CtlText ID="txtLoadContactor" runat="server" />
            <cc1:CtlText ID="txtLoadTel" runat="server" />
            <cc1:CtlText ID="txtLoadFax" runat="server" />
            <cc1:CtlText ID="txtSendContactor" runat="server" />
            <cc1:CtlText ID="txtSendTel" runat="server" />
            <cc1:CtlText ID="txtSendFax" runat="server" />
            <cc1:CtlText ID="txtRetContactor" runat="server" />
            <cc1:CtlText ID="txtRetTel" runat="server" />
            <cc1:CtlText ID="txtRetFax" runat="server" />
            <cc1:CtlDate ID="dtGetBegDate" runat="server" />
            <cc1:CtlDate ID="dtLoadBegDate" runat="server" />
            <cc1:CtlDate ID="dtSendBegDate" runat="server" />
            <cc1:CtlDate ID="dtRetBegDate" runat="server" />
            <cc1:CtlText ID="txtTruckCode" runat="server" />
            <cc1:CtlConst ID="ctFullEmptyFlag" runat="server" />
            <cc1:CtlConst ID="ctCarType" runat="server" />
            <cc1:CtlNumber ID="nmDistantCount" runat="server" />
            <cc1:CtlNumber ID="nmOilCount" runat="server" />
            <cc1:CtlMT ID="mtTruckLoadNo" runat="server" />
            <cc1:CtlMT ID="mtTruckDestNo" runat="server" />
            <cc1:CtlNumber ID="nmTrkQtyCount" runat="server" />
            <cc1:CtlNumber ID="nmCarQtyCount" runat="server" />
            <cc1:CtlNumber ID="nmBadQtyCount" runat="server" />
            <cc1:CtlMT ID="mtSendAddressNo" runat="server" />
            <cc1:CtlMT ID="mtLoadingProvinceNo" runat="server" />
            <cc1:CtlMT ID="mtLoadingCityNo" runat="server" />
            <cc1:CtlMT ID="mtLoadingAreaNo" runat="server" />
            <cc1:CtlText ID="txtLoadingDestination" runat="server" />
            <cc1:CtlMT ID="mtDeliveryProvinceNo" runat="server" />
            <cc1:CtlMT ID="mtDeliveryCityNo" runat="server" />
            <cc1:CtlMT ID="mtDeliveryAreaNo" runat="server" />
            <cc1:CtlText ID="txtDeliveryDestination" runat="server" />
            <cc1:CtlNumber ID="nmTrkWeightCount" runat="server" />
            <cc1:CtlNumber ID="nmTrkVolumnCount" runat="server" />
            <cc1:CtlConst ID="ctTruckBillType" runat="server" />
            <cc1:CtlConst ID="ct" runat="server" />
            <cc1:CtlConst ID="Ctlconst1" runat="server" />
            <cc1:CtlConst ID="ctTransferResult" runat="server" />
            <cc1:CtlMT ID="mtTrkResultPerSon" runat="server" MTType="1" />
            <cc1:CtlDate ID="dtTrkResultDate" runat="server" />
            <cc1:CtlNumber ID="nmFeeWeightCount" runat="server" />
            <cc1:CtlText ID="txtTrkResultNote" runat="server" />
            <input type="button" id="BtnNew" runat="server" value="新增" />
            <input type="button" id="BtnSave" runat="server" value="保存" />
            <input type="button" id="BtnCommit" runat="server" value="提交" />
            <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
