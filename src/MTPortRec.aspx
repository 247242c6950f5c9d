<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTPortRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>港口</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>港口编号</td><td><cc1:CtlText ID="txtPortNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtPortNameE" runat="server" /></td></tr>
            <tr><td>港口类型</td><td><cc1:CtlCheckList ID="chkPortType" runat="server" ConstType="9000518" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtPortNameC" runat="server" /></td></tr>
            <tr><td>堆场名称</td><td><cc1:CtlText ID="txtPortNameCY" runat="server" /></td></tr>
            <tr><td>货运站名称</td><td><cc1:CtlText ID="txtPortNameCFS" runat="server" /></td></tr>
            <tr><td>国家</td><td><cc1:CtlMT ID="mtCountryNo" runat="server" /></td></tr>
            <tr><td>航线</td><td><cc1:CtlMT ID="mtLinerNo" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href='MTPortRec.aspx'" /></td></tr>
        </table>
    </form>
</body>
</html>
