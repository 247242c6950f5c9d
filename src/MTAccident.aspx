<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MTAccident" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>事故类型</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>事故编号</td><td><cc1:CtlText ID="txtAccidentNo" runat="server" /></td></tr>
            <tr><td>中文名称</td><td><cc1:CtlText ID="txtAcdNameC" runat="server" /></td></tr>
            <tr><td>英文名称</td><td><cc1:CtlText ID="txtAcdNameE" runat="server" /></td></tr>
            <tr><td>助记码</td><td><cc1:CtlText ID="txtRemberCode" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>删除标识</td><td><cc1:CtlConst ID="ctDeleteFlag" runat="server" ConstType="9000501" /></td></tr>
            <tr><td>班组</td><td><cc1:CtlText ID="txtClassNo" runat="server" /></td></tr>
            <tr><td>层级</td><td><cc1:CtlConst ID="ctSubLevel" runat="server" ConstType="9000511" /></td></tr>
            <tr><td>标准代码</td><td><cc1:CtlText ID="txtStandarCode" runat="server" /></td></tr>
            <tr><td>上级</td><td><cc1:CtlMT ID="mtFatherNo" runat="server" MTType="501" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtNote" runat="server" /></td></tr>
            <tr><td>制单人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>制单日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>扣分</td><td><cc1:CtlNumber ID="nmAcdSysPoint" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" onclick="if(window.SysChkFormInput)if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
