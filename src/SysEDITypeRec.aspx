<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysEDITypeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>EDI操作类型</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>类型号</td><td><cc1:CtlNumber ID="nmEDIOpTypeIdx" runat="server" /></td></tr>
            <tr><td>类型名称</td><td><cc1:CtlText ID="txtEDIOpTypeName" runat="server" /></td></tr>
            <tr><td>方法</td><td><cc1:CtlText ID="txtEDIOpMethod" runat="server" /></td></tr>
            <tr><td>方向</td><td><cc1:CtlConst ID="ctMTInOutType" runat="server" ConstType="9000201" /></td></tr>
            <tr><td>发送地址</td><td><cc1:CtlText ID="txtMTSendURL" runat="server" /></td></tr>
            <tr><td>数据参数名</td><td><cc1:CtlText ID="txtMTSendParaData" runat="server" /></td></tr>
            <tr><td>其他参数</td><td><cc1:CtlText ID="txtMTSendParaOther" runat="server" /></td></tr>
            <tr><td>用户名</td><td><cc1:CtlText ID="txtMTEDIUid" runat="server" /></td></tr>
            <tr><td>密码</td><td><cc1:CtlText ID="txtMTEDIPwd" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>制作日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>制作人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtMTEDINote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click()" />
                <cc1:CtlButton ID="BtnBack" runat="server" Text="返回" ClickFunction="history.back()" />
                <input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
