<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSOpRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>操作节点</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label></label> <cc1:CtlConst ID="Ctlconst1" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate2" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT5" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst2" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate3" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT1" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst4" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate4" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT2" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst5" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate5" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT3" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst3" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate1" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT4" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst6" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate6" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT6" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst7" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate7" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT7" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst8" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate8" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT8" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst9" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate9" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT9" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst10" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate10" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT10" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst11" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate11" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT11" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst12" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate12" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT12" runat="server" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
