<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysPrvQryItemRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>数据权限项</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>权限项号</td><td><cc1:CtlNumber ID="nmPrvItemIndex" runat="server" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtDescription" runat="server" /></td></tr>
            <tr><td>字段索引</td><td><cc1:CtlNumber ID="nmDBFieldIndex" runat="server" /></td></tr>
            <tr><td>列表索引</td><td><cc1:CtlNumber ID="nmFormListIndex" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>表名</td><td><cc1:CtlText ID="txtPrvTableName" runat="server" /></td></tr>
            <tr><td>字段名</td><td><cc1:CtlText ID="txtPrvFieldName" runat="server" /></td></tr>
            <tr><td>字段类型</td><td><cc1:CtlConst ID="ctPrvFieldType" runat="server" ConstType="9000205" /></td></tr>
            <tr><td>默认操作符</td><td><cc1:CtlConst ID="ctDefOperator" runat="server" ConstType="7" /></td></tr>
            <tr><td>默认值</td><td><cc1:CtlText ID="txtDefValue" runat="server" /></td></tr>
            <tr><td>默认SQL</td><td><cc1:CtlText ID="txtDefSQL" runat="server" Rows="3" /></td></tr>
            <tr><td>可用参数</td><td><cc1:CtlText ID="txtPrvValue" runat="server" Rows="10" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
                <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
