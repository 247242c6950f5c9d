<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysFlowNoRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>流水号规则</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>索引号</td><td><cc1:CtlNumber ID="nmFlowNoIndex" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>说明</td><td><cc1:CtlText ID="txtDescription" runat="server" /></td></tr>
            <tr><td>流水号长度</td><td><cc1:CtlText ID="txtFlowNoLength" runat="server" /></td></tr>
            <tr><td>当前计数</td><td><cc1:CtlNumber ID="nmCurrentCount" runat="server" /></td></tr>
            <tr><td>重置周期</td><td><cc1:CtlConst ID="ctIntervalType" runat="server" ConstType="9000002" /></td></tr>
            <tr><td>步长</td><td><cc1:CtlNumber ID="nmStepCount" runat="server" /></td></tr>
            <tr><td>前缀1</td><td><cc1:CtlText ID="txtConstHead1" runat="server" /></td></tr>
            <tr><td>回收标识</td><td><cc1:CtlConst ID="ctBackFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>前缀2</td><td><cc1:CtlText ID="txtConstHead2" runat="server" /></td></tr>
            <tr><td>前缀3</td><td><cc1:CtlText ID="txtConstHead3" runat="server" /></td></tr>
            <tr><td>组成1</td><td><cc1:CtlConst ID="ctFlowIndex1" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成2</td><td><cc1:CtlConst ID="ctFlowIndex2" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成3</td><td><cc1:CtlConst ID="ctFlowIndex3" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成4</td><td><cc1:CtlConst ID="ctFlowIndex4" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成5</td><td><cc1:CtlConst ID="ctFlowIndex5" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成6</td><td><cc1:CtlConst ID="ctFlowIndex6" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成7</td><td><cc1:CtlConst ID="ctFlowIndex7" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成8</td><td><cc1:CtlConst ID="ctFlowIndex8" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>组成9</td><td><cc1:CtlConst ID="ctFlowIndex9" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>日期格式</td><td><cc1:CtlConst ID="ctDateFormatType" runat="server" ConstType="9000003" /></td></tr>
            <tr><td>组成10</td><td><cc1:CtlConst ID="ctFlowIndex10" runat="server" ConstType="9000001" /></td></tr>
            <tr><td>设定日期</td><td><cc1:CtlDate ID="dtSetDate" runat="server" /></td></tr>
            <tr><td>最近日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
        <cc1:CtlListView ID="Ctllistview1" runat="server" FormIndex="9001" />
    </form>
</body>
</html>
