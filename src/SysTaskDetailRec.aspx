<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysTaskDetailRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>任务明细</title>
</head>
<body>
    <form id="Form2" runat="server">
        <table>
            <tr><td>周期类型</td><td><cc1:CtlConst ID="ctPeroidType" runat="server" ConstType="9000110" /></td></tr>
            <tr><td>每日频率</td><td><cc1:CtlConst ID="ctDailyType" runat="server" ConstType="9000111" /></td></tr>
            <tr><td>执行时间</td><td><cc1:CtlText ID="txtTime" runat="server" /></td></tr>
            <tr><td>间隔</td><td><cc1:CtlNumber ID="nmInterval" runat="server" /></td></tr>
            <tr><td>时间单位</td><td><cc1:CtlConst ID="ctTimeUntilType" runat="server" ConstType="9000112" /></td></tr>
            <tr><td>插件名</td><td><cc1:CtlText ID="txtPlugInName" runat="server" /></td></tr>
            <tr><td>上次执行</td><td><cc1:CtlDate ID="dtLastRunDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>下次执行</td><td><cc1:CtlDate ID="dtNextRunDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>执行结果</td><td><cc1:CtlConst ID="ctResultFlag" runat="server" ConstType="9000113" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>错误信息</td><td><cc1:CtlText ID="txtErrorNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <script type="text/javascript">
            // daily type 0 runs once at the time given, 1 repeats at the interval given
            function OnPPCCChange() {
                var once = document.getElementById('ctDailyType').value == '0';
                document.getElementById('txtTime').disabled = !once;
                document.getElementById('nmInterval').disabled = once;
                document.getElementById('ctTimeUntilType').disabled = once;
            }
        </script>
    </form>
</body>
</html>
