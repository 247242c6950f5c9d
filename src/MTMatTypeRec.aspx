<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTMatTypeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>物料类型</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>类型编号</td><td><cc1:CtlText ID="txtMatTypeNo" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtMatTypeNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtMatTypeNameE" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="650" /></td></tr>
            <tr><td>数量</td><td><cc1:CtlNumber ID="nmMatAmount" runat="server" /></td></tr>
            <tr><td>大类标识</td><td><cc1:CtlConst ID="ctLargeClassFlag" runat="server" ConstType="9000617" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000618" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
