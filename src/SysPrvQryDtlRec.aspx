<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysPrvQryDtlRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>数据权限条件</title>
    <script type="text/javascript">
        // A login value picked from the list goes into the value box.
        function OnDefPrvChange() {
            var o = document.getElementById('ctPrvDefValue');
            if (o && o.selectedIndex >= 0 && o.value != '0') document.getElementById('txtMyValue').value = o.options[o.selectedIndex].text;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>权限项号</td><td><cc1:CtlNumber ID="nmPrvItemIndex" runat="server" /> <cc1:CtlText ID="txtDescription" runat="server" /></td></tr>
            <tr><td>关系</td><td><cc1:CtlConst ID="ctRelationType" runat="server" ConstType="9000207" /></td></tr>
            <tr><td>左括号</td><td><cc1:CtlConst ID="ctBracketLeft" runat="server" ConstType="9000208" /></td></tr>
            <tr><td>操作符</td><td><cc1:CtlConst ID="ctOperatorType" runat="server" ConstType="7" /></td></tr>
            <tr><td>值类型</td><td><cc1:CtlConst ID="ctValueType" runat="server" ConstType="9000206" /></td></tr>
            <tr><td>值</td><td><cc1:CtlText ID="txtMyValue" runat="server" /> <cc1:CtlConst ID="ctPrvDefValue" runat="server" ConstType="9000210" /></td></tr>
            <tr><td>右括号</td><td><cc1:CtlConst ID="ctBracketRight" runat="server" ConstType="9000209" /></td></tr>
            <tr><td>字段索引</td><td><cc1:CtlNumber ID="nmDBFieldIndex" runat="server" /></td></tr>
            <tr><td>列表索引</td><td><cc1:CtlNumber ID="nmFormListIndex" runat="server" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIdx" runat="server" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
                <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
