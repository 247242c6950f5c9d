<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTPalletRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>托盘</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>托盘重量</td><td><cc1:CtlNumber ID="nmPltWeight" runat="server" /></td></tr>
            <tr><td>托盘长度</td><td><cc1:CtlNumber ID="nmPltLength" runat="server" /></td></tr>
            <tr><td>托盘宽度</td><td><cc1:CtlNumber ID="nmPltWidth" runat="server" /></td></tr>
            <tr><td>箱型</td><td><cc1:CtlMT ID="mtContainerTypeNo" runat="server" /></td></tr>
            <tr><td>托盘编号</td><td><cc1:CtlText ID="txtPalletNo" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtPalletNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtPalletNameE" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000501" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>托盘状态</td><td><cc1:CtlConst ID="ctPltStatus" runat="server" ConstType="9000513" /></td></tr>
            <tr><td>托盘类型</td><td><cc1:CtlConst ID="ctPltType" runat="server" ConstType="9000514" /></td></tr>
            <tr><td>长度说明</td><td><cc1:CtlText ID="txtPltLength" runat="server" /></td></tr>
            <tr><td>宽度说明</td><td><cc1:CtlText ID="txtPltWidth" runat="server" /></td></tr>
            <tr><td>重量说明</td><td><cc1:CtlText ID="txtPltWeight" runat="server" /></td></tr>
            <tr><td>RFID 1</td><td><cc1:CtlText ID="txtRF1Code" runat="server" /></td></tr>
            <tr><td>RFID 2</td><td><cc1:CtlText ID="txtRF2Code" runat="server" /></td></tr>
            <tr><td>RFID 3</td><td><cc1:CtlText ID="txtRF3Code" runat="server" /></td></tr>
            <tr><td>RFID 4</td><td><cc1:CtlText ID="txtRF4Code" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
