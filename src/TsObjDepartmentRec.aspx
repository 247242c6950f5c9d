<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TsObjDepartmentRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>业务对象部门</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" MTType="400" /></td></tr>
            <tr><td>应收科目</td><td><cc1:CtlText ID="txtARU8Code" runat="server" /></td></tr>
            <tr><td>应付科目</td><td><cc1:CtlText ID="txtAPU8Code" runat="server" /></td></tr>
            <tr><td>收入项目</td><td><cc1:CtlText ID="txtT3InItiemCode" runat="server" /></td></tr>
            <tr><td>成本项目</td><td><cc1:CtlText ID="txtT3CostItemCode" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" /> <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" /> <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
