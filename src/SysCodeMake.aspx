<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysCodeMake" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>生成主单号</title>
    <script type="text/javascript">
        function isOK() {
            if (document.getElementById('txtMstCodeFrom').value == '' || document.getElementById('txtMstCodeTo').value == '') {
                alert('起始号和结束号不能为空'); return false;
            }
            return true;
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>单号类型</td><td><cc1:CtlConst ID="ctCodeType" runat="server" ConstType="9000212" /></td></tr>
            <tr><td>起始号</td><td><cc1:CtlText ID="txtMstCodeFrom" runat="server" /></td></tr>
            <tr><td>结束号</td><td><cc1:CtlText ID="txtMstCodeTo" runat="server" /></td></tr>
            <tr><td>承运人</td><td><cc1:CtlMT ID="mtCarrierNo" runat="server" MTType="7" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>仓库</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
