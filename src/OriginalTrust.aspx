<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.OriginalTrust" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>原始委托</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label></label> <cc1:CtlText ID="CtlText1" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText2" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT1" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate1" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT2" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst1" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst2" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst3" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT3" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText3" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText4" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText5" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber1" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber2" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber3" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber4" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText15" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText16" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText6" runat="server" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
