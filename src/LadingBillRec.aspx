<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.LadingBillRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>提单</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label></label> <cc1:CtlDate ID="CtlDate2" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate3" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate4" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate5" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber5" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber6" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber7" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber8" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber9" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber10" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber11" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst1" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT1" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText1" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst2" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst3" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT12" runat="server" /></div>
        <div><label></label> <cc1:CtlMT ID="CtlMT13" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText11" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText12" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText13" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText14" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText15" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText16" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText2" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText3" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText17" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber2" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber1" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText18" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst5" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber3" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst6" runat="server" /></div>
        <div><label></label> <cc1:CtlConst ID="Ctlconst7" runat="server" /></div>
        <div><label></label> <cc1:CtlNumber ID="CtlNumber4" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText19" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText20" runat="server" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
