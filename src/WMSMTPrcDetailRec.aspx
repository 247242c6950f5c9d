<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.WMSMTPrcDetailRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <title>加工明细</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div>SubCargoNo: <cc1:CtlMT ID="mtSubCargoNo" runat="server" MTType="1600" /></div>
        <div>SubPackageID: <cc1:CtlMT ID="mtSubPackageID" runat="server" MTType="1302" /></div>
        <div>SubCargoQty: <cc1:CtlNumber ID="nmSubCargoQty" runat="server" /></div>
        <div>PrcInnerType: <cc1:CtlConst ID="ctPrcInnerType" runat="server" ConstType="9001601" /></div>
        <div>PrcDetailType: <cc1:CtlConst ID="ctPrcDetailType" runat="server" ConstType="9001602" /></div>
        <div>PrcDetailNote: <cc1:CtlText ID="txtPrcDetailNote" runat="server" /></div>
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
