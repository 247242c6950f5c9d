<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysQRCodeRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>二维码</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>二维码</td><td><cc1:CtlText ID="txtQRCode" runat="server" /></td></tr>
            <tr><td>子码</td><td><cc1:CtlText ID="txtSubCode" runat="server" /></td></tr>
            <tr><td>使用标识</td><td><cc1:CtlConst ID="ctUseFlag" runat="server" ConstType="9000211" /></td></tr>
            <tr><td>制作日期</td><td><cc1:CtlDate ID="dtMakingDate" runat="server" /></td></tr>
            <tr><td>制作人</td><td><cc1:CtlMT ID="mtMakingPersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>使用日期</td><td><cc1:CtlDate ID="dtUseDate" runat="server" /></td></tr>
            <tr><td>使用人</td><td><cc1:CtlMT ID="mtUsePersonNo" runat="server" MTType="1" /></td></tr>
            <tr><td>部门</td><td><cc1:CtlMT ID="mtDepartmentNo" runat="server" /></td></tr>
            <tr><td>仓库</td><td><cc1:CtlMT ID="mtWareHouseNo" runat="server" /></td></tr>
            <tr><td>使用说明</td><td><cc1:CtlText ID="txtUseNote" runat="server" Rows="3" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnNew" runat="server" value="新增" />
                <input type="button" id="BtnSave" runat="server" value="保存" onclick="if(!SysChkFormInput())return false" /></td></tr>
        </table>
    </form>
</body>
</html>
