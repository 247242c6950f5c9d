<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTCustomDocRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>报关单证</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>单证编号</td><td><cc1:CtlText ID="txtCustomDocNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtCustomDocNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtCustomDocNameE" runat="server" /></td></tr>
            <tr><td>单证类型</td><td><cc1:CtlConst ID="ctCustomDocType" runat="server" ConstType="9000600" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
