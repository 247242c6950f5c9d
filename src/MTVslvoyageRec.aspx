<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTVslvoyageRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>船期</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>IMO编号</td><td><cc1:CtlText ID="txtIMOCode" runat="server" /></td></tr>
            <tr><td>船舶代码</td><td><cc1:CtlText ID="txtVessleCode" runat="server" /></td></tr>
            <tr><td>英文船名</td><td><cc1:CtlText ID="txtVessleNameE" runat="server" /></td></tr>
            <tr><td>航次</td><td><cc1:CtlText ID="txtVoyage" runat="server" /></td></tr>
            <tr><td>船公司代码</td><td><cc1:CtlText ID="txtCarrierCode" runat="server" /></td></tr>
            <tr><td>港区名称</td><td><cc1:CtlText ID="txtPortReginName" runat="server" /></td></tr>
            <tr><td>开港时间</td><td><cc1:CtlDate ID="dtPortOpenDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>截港时间</td><td><cc1:CtlDate ID="dtPortCutDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>靠泊时间</td><td><cc1:CtlDate ID="dtAnchorDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>预计离港</td><td><cc1:CtlDate ID="dtETDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>实际离港</td><td><cc1:CtlDate ID="dtATDDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>船公司</td><td><cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>港区</td><td><cc1:CtlMT ID="mtPortReginNo" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnBack" runat="server" value="返回" onclick="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
