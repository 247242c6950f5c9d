<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.ScanOrderOperateRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width" />
    <title>订单操作</title>
</head>
<body>
    <form id="Form1" runat="server">
        订单号<cc1:CtlText ID="txtOrderBillCode" runat="server" />
        客户<cc1:CtlMT ID="mtCustomerNo" runat="server" MTType="7" />
        <div>操作11<cc1:CtlDate ID="dtOp11Date" runat="server" ShowTime="true" /> <cc1:CtlText ID="txtOp11Note" runat="server" />
            <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="完成操作11" /></div>
        <div>操作12<cc1:CtlDate ID="dtOp12Date" runat="server" ShowTime="true" /> <cc1:CtlText ID="txtOp12Note" runat="server" />
            <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="完成操作12" /></div>
        <div>操作13<cc1:CtlDate ID="dtOp13Date" runat="server" ShowTime="true" /> <cc1:CtlText ID="txtOp13Note" runat="server" />
            <asp:ImageButton ID="ImageButton3" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="完成操作13" /></div>
        <div>操作14<cc1:CtlDate ID="dtOp14Date" runat="server" ShowTime="true" /> <cc1:CtlText ID="txtOp14Note" runat="server" />
            <asp:ImageButton ID="ImageButton4" runat="server" ImageUrl="../SysBase/Images/WareHouse/InsertBarCode.png" AlternateText="完成操作14" /></div>
    </form>
</body>
</html>
