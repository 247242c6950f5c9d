<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSSubTruckBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>代送单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>StatusTruckFlag: <cc1:CtlConst ID="ctStatusTruckFlag" runat="server" ConstType="9001702" /></div>
        <div>DistantCount: <cc1:CtlNumber ID="nmDistantCount" runat="server" /></div>
        <div>TruckCode: <cc1:CtlText ID="txtTruckCode" runat="server" /></div>
        <div>SendCompanyNo: <cc1:CtlText ID="txtSendCompanyNo" runat="server" /></div>
        <div>MakingPersonNo: <cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></div>
        <div>MakingDate: <cc1:CtlDate ID="dtMakingDate" runat="server" /></div>
        <div>ClassNo: <cc1:CtlText ID="txtClassNo" runat="server" /></div>
        <div>RetComPanyNo: <cc1:CtlText ID="txtRetComPanyNo" runat="server" /></div>
        <div>TruckCarType: <cc1:CtlConst ID="ctTruckCarType" runat="server" ConstType="9000502" /></div>
        <div>TruckBillType: <cc1:CtlConst ID="ctTruckBillType" runat="server" ConstType="9002507" /></div>
        <div>BadQtyCount: <cc1:CtlNumber ID="nmBadQtyCount" runat="server" /></div>
        <div>TruckCarType1: <cc1:CtlConst ID="ctTruckCarType1" runat="server" ConstType="9000502" /></div>
        <div>CarStatus: <cc1:CtlConst ID="ctCarStatus" runat="server" ConstType="9002507" /></div>
        <div>CarQtyCount: <cc1:CtlNumber ID="nmCarQtyCount" runat="server" /></div>
        <div>TruckCompanyNo: <cc1:CtlMT ID="mtTruckCompanyNo" runat="server" MTType="7" /></div>
        <div>TrkResultDate: <cc1:CtlDate ID="dtTrkResultDate" runat="server" /></div>
        <div>TrkQtyCount: <cc1:CtlNumber ID="nmTrkQtyCount" runat="server" /></div>
        <div>TrkWeightCount: <cc1:CtlNumber ID="nmTrkWeightCount" runat="server" /></div>
        <div>TrkVolumnCount: <cc1:CtlNumber ID="nmTrkVolumnCount" runat="server" /></div>
        <div>GettingAddress: <cc1:CtlText ID="txtGettingAddress" runat="server" /></div>
        <div>TrkLinkMan: <cc1:CtlText ID="txtTrkLinkMan" runat="server" /></div>
        <div>TrkTel: <cc1:CtlText ID="txtTrkTel" runat="server" /></div>
        <div>GetBegDate: <cc1:CtlDate ID="dtGetBegDate" runat="server" /></div>
        <div>SendingAddress: <cc1:CtlText ID="txtSendingAddress" runat="server" /></div>
        <div>SendContactor: <cc1:CtlText ID="txtSendContactor" runat="server" /></div>
        <div>SendTel: <cc1:CtlText ID="txtSendTel" runat="server" /></div>
        <div>SendBegDate: <cc1:CtlDate ID="dtSendBegDate" runat="server" /></div>
        <div>TruckNote: <cc1:CtlText ID="txtTruckNote" runat="server" /></div>
        <div>ProcessNote: <cc1:CtlText ID="txtProcessNote" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" Text="保存" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="BtnNew" />
    </form>
    <input type="hidden" id="lOK" value="<%= lOK %>" />
    <script type="text/javascript">if (document.getElementById('lOK').value == '1') { if (window.parent !== window) window.parent.location.href = window.parent.location.href; else if (window.opener) window.close(); }</script>
</body>
</html>
