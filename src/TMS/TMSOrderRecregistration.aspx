<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderRecregistration" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>回单登记</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>回单号</td><td><cc1:CtlText ID="txtOrderAgentNo" runat="server" /></td><td>回单人</td><td><cc1:CtlMT ID="mtWebMBLPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>回单日期</td><td><cc1:CtlDate ID="dtWebMBLDate" runat="server" ShowTime="true" /></td><td>备注</td><td><cc1:CtlText ID="txtTrcMBadNote" runat="server" /></td></tr>
        </table>
        <div><cc1:CtlButton ID="BtnSave1" runat="server" CaptionIndex="7004008" ClickFunction="document.getElementById('BtnSave').click();" />
            <cc1:CtlButton ID="BtnNew" runat="server" Text="新增" ClickFunction="location.href=location.pathname;" />
            <cc1:CtlButton ID="BtnDel" runat="server" Text="删除" Visible="false" />
            <cc1:CtlButton ID="BtnUpload" runat="server" Text="上传回单" Visible="false" />
            <cc1:CtlButton ID="CtlButton1" runat="server" Text="关闭" ClickFunction="window.close();" />
            <input type="button" id="BtnSave" runat="server" value="保存" style="display:none" /></div>
    </form>
</body>
</html>
