<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.MessageSendRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>消息发送</title>
    <script type="text/javascript">
        // The list buttons add the ticked employees to the notice (MainKey) as recipients, or remove the ticked
        // recipients, through their stored server code (SysFormListBtn 920201 / 920101, run by sysBRIVEVIOOperate).
        function MsgRecvOp(inner, list) {
            var keys = [], c = document.getElementsByName(list + '$chk');
            for (var i = 0; i < c.length; i++) if (c[i].checked) keys.push(c[i].value);
            if (keys.length == 0) { alert('请先选择！'); return; }
            var m = /[?&]MainKey=(\d+)/i.exec(location.search), x = new XMLHttpRequest();
            x.open('POST', 'sysBRIVEVIOOperate.aspx', false);
            x.send('<MethodPara><OPType>' + inner + '</OPType><AjaxType>1</AjaxType><Para1 Value="' + (m ? m[1] : 0) + '"/><Para2 Value="' + keys.join(',') + '"/></MethodPara>');
            if (x.responseText.indexOf('<IsOK>1</IsOK>') < 0) alert(x.responseText);
            location.href = location.href;
        }
        function OnAdd() { MsgRecvOp(920201, 'CtlListView2'); }
        function OnRemove() { MsgRecvOp(920101, 'CtlListView1'); }
    </script>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>发送人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td>
                <td>发送日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>主题</td><td colspan="3"><cc1:CtlText ID="txtSubstract" runat="server" /></td></tr>
            <tr><td>内容</td><td colspan="3"><cc1:CtlText ID="txtContent" runat="server" /></td></tr>
            <tr><td>级别</td><td><cc1:CtlNumber ID="nmLevelCount" runat="server" /></td>
                <td>消息类型</td><td><cc1:CtlConst ID="ctMessageType" runat="server" ConstType="9000291" /></td></tr>
            <tr><td>有效期自</td><td><cc1:CtlDate ID="dtValidFromDate" runat="server" ShowTime="true" /></td>
                <td>至</td><td><cc1:CtlDate ID="dtValidToDate" runat="server" ShowTime="true" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtMsgNote" runat="server" /></td>
                <td>链接</td><td><cc1:CtlText ID="txtHTMLLink" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td>
                <td>自动删除</td><td><cc1:CtlConst ID="ctAutoDelFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>状态</td><td><cc1:CtlConst ID="ctMSGStatus" runat="server" ConstType="9000292" /></td>
                <td></td><td><input type="button" id="BtnSave" runat="server" value="保存" />
                <input type="button" id="BtnSend" runat="server" value="发送" /></td></tr>
        </table>
        <h4>接收人</h4>
        <cc1:CtlListView ID="CtlListView1" runat="server" FormIndex="9201" IsCheckBox="true" />
        <h4>员工</h4>
        <cc1:CtlListView ID="CtlListView2" runat="server" FormIndex="9202" IsCheckBox="true" />
    </form>
</body>
</html>
