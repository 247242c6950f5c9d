<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OMSLogiOrderNew" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>新建物流订单</title>
</head>
<body>
    <form id="Form1" runat="server">
        业务类型<cc1:CtlConst ID="ctAirSeaType" runat="server" ConstType="9002100" />
        进出口<cc1:CtlConst ID="ctImExType" runat="server" ConstType="9000703" />
        整单分单<cc1:CtlConst ID="ctWholePartType" runat="server" ConstType="9002101" />
        部门<cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" />
        制单人<cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" />
        制单日期<cc1:CtlDate ID="dtMakingDate" runat="server" />
        <cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
        <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
        <input type="button" id="BtnSave" runat="server" style="display:none" />
    </form>
</body>
</html>
