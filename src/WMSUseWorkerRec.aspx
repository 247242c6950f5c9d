<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSUseWorkerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>装卸工</title>
    <script type="text/javascript">
        function WkNum(s) { var v = parseFloat(document.getElementById(s).value); return isNaN(v) ? 0 : v; }
        function OnCheckAmmount() { document.getElementById('nmTotalAmount').value = Math.round(WkNum('nmUnitPrice') * WkNum('nmTotalWorkerCount') * 100) / 100; }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <input type="button" id="BtnSave" runat="server" value="保存" />
        <input type="button" id="BtnNew" runat="server" value="新增" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnNew1" runat="server" Text="新增" ClickFunction="document.getElementById('BtnNew').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <div>WorkerType: <cc1:CtlConst ID="ctWorkerType" runat="server" ConstType="9002400" /></div>
        <div>WorkerNo: <cc1:CtlMT ID="mtWorkerNo" runat="server" MTType="1" /></div>
        <div>RepairCode: <cc1:CtlText ID="txtRepairCode" runat="server" /></div>
        <div>TotalWorkerCount: <cc1:CtlNumber ID="nmTotalWorkerCount" runat="server" /></div>
        <div>UnitPrice: <cc1:CtlNumber ID="nmUnitPrice" runat="server" /></div>
        <div>TotalAmount: <cc1:CtlNumber ID="nmTotalAmount" runat="server" /></div>
        <div>WorkerNote: <cc1:CtlText ID="txtWorkerNote" runat="server" /></div>
    </form>
</body>
</html>
