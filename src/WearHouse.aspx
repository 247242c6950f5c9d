<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.FMSWearHouse" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>仓储</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div><label>件数</label> <cc1:CtlNumber ID="nmQuantityCount" runat="server" /></div>
        <div><label>重量</label> <cc1:CtlNumber ID="nmWeightCount" runat="server" /></div>
        <div><label>尺寸</label> <cc1:CtlText ID="txtSize" runat="server" /></div>
        <div><label>体积</label> <cc1:CtlNumber ID="nmVolumnCount" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate1" runat="server" /></div>
        <div><label></label> <cc1:CtlText ID="CtlText" runat="server" /></div>
        <div><label></label> <cc1:CtlDate ID="CtlDate3" runat="server" /></div>
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="13012" />
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
