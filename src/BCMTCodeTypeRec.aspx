<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BCMTCodeTypeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>条码规则</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>版本</td><td><cc1:CtlText ID="txtCodeVersion" runat="server" /></td></tr>
            <tr><td>索引</td><td><cc1:CtlText ID="txtCodeIndex" runat="server" /></td></tr>
            <tr><td>长度</td><td><cc1:CtlNumber ID="nmCodeCount" runat="server" /></td></tr>
            <tr><td>起始码</td><td><cc1:CtlText ID="txtCodeBegin" runat="server" /></td></tr>
            <tr><td>所属索引</td><td><cc1:CtlText ID="txtBelongIdx" runat="server" /></td></tr>
            <tr><td>所属值</td><td><cc1:CtlText ID="txtBelongVel" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtCodeNameC" runat="server" /></td></tr>
            <tr><td>描述</td><td><cc1:CtlText ID="txtCodeDescribe" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtCodeNameE" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtCodeNote" runat="server" Rows="3" /></td></tr>
            <tr><td>码值</td><td><cc1:CtlText ID="txtCodeValue" runat="server" /></td></tr>
            <tr><td>条码类型</td><td><cc1:CtlConst ID="ctCodeType" runat="server" ConstType="9000604" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
        <cc1:CtlTabExt ID="CtlTabExt1" runat="server" />
    </form>
</body>
</html>
