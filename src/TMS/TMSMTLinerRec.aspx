<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSMTLinerRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>承运商</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>LinerNo</td><td><cc1:CtlText ID="txtLinerNo" runat="server" /></td></tr>
            <tr><td>RemberCode</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>ValidFlag</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>LinerNameC</td><td><cc1:CtlText ID="txtLinerNameC" runat="server" /></td></tr>
            <tr><td>LinerType</td><td><cc1:CtlConst ID="ctLinerType" runat="server" ConstType="9001501" /></td></tr>
            <tr><td>LinerNameE</td><td><cc1:CtlText ID="txtLinerNameE" runat="server" /></td></tr>
            <tr><td>StandarCode</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>Note</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>ClassNo</td><td><cc1:CtlConst ID="ctClassNo" runat="server" ConstType="9001502" /></td></tr>
        </table>
        <div><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(typeof SysChkFormInput=='function'&&!SysChkFormInput())return false;" /> <input type="button" id="BtnNew" runat="server" value="新增" onclick="location.href=location.pathname;" /></div>
    </form>
</body>
</html>
