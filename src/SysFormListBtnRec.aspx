<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysFormListBtnRec" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>列表按钮</title>
</head>
<body>
    <form id="Form1" runat="server">
        <table>
            <tr><td>内部类型</td><td><cc1:CtlConst ID="ctInnerType" runat="server" ConstType="9000106" /></td></tr>
            <tr><td>内部索引</td><td><cc1:CtlNumber ID="nmInnerIdx" runat="server" /></td></tr>
            <tr><td>列表索引</td><td><cc1:CtlNumber ID="nmFormListIndex" runat="server" /></td></tr>
            <tr><td>按钮类型</td><td><cc1:CtlConst ID="ctListBtnType" runat="server" ConstType="9000107" /></td></tr>
            <tr><td>按钮名</td><td><cc1:CtlText ID="txtBtnName" runat="server" /></td></tr>
            <tr><td>函数名</td><td><cc1:CtlText ID="txtFunctionName" runat="server" /></td></tr>
            <tr><td>函数体</td><td><cc1:CtlText ID="txtFunctionBody" runat="server" Rows="4" /></td></tr>
            <tr><td>标题索引</td><td><cc1:CtlNumber ID="nmBtnCaptionIdx" runat="server" /></td></tr>
            <tr><td>标题</td><td><cc1:CtlText ID="txtBtnCaption" runat="server" /></td></tr>
            <tr><td>提示索引</td><td><cc1:CtlNumber ID="nmBtnTitleIdx" runat="server" /></td></tr>
            <tr><td>提示</td><td><cc1:CtlText ID="txtBtnTitle" runat="server" /></td></tr>
            <tr><td>宽度</td><td><cc1:CtlText ID="txtBtnWidth" runat="server" /></td></tr>
            <tr><td>禁用方式</td><td><cc1:CtlConst ID="ctDisableType" runat="server" ConstType="9000108" /></td></tr>
            <tr><td>权限锁定</td><td><cc1:CtlConst ID="ctPrvLockType" runat="server" ConstType="9000109" /></td></tr>
            <tr><td>备注</td><td><cc1:CtlText ID="txtBtnNote" runat="server" /></td></tr>
            <tr><td>顺序</td><td><cc1:CtlNumber ID="nmOrderIdx" runat="server" /></td></tr>
            <tr><td>有效标识</td><td><cc1:CtlConst ID="ctValidFlag" runat="server" ConstType="9000101" /></td></tr>
            <tr><td>权限值索引</td><td><cc1:CtlNumber ID="nmPrvBtnValIdx" runat="server" /></td></tr>
            <tr><td>权限位索引</td><td><cc1:CtlNumber ID="nmPrvBtnBitIdx" runat="server" /></td></tr>
            <tr><td>无权时显示</td><td><cc1:CtlConst ID="ctPrvShowFlag" runat="server" ConstType="9000105" /></td></tr>
            <tr><td>匹配索引</td><td><cc1:CtlNumber ID="nmMatchIdx" runat="server" /></td></tr>
            <tr><td>服务器端代码</td><td><cc1:CtlText ID="txtServerBody" runat="server" Rows="4" /></td></tr>
            <tr><td>可见条件</td><td><cc1:CtlText ID="txtVisibleBody" runat="server" Rows="2" /></td></tr>
            <tr><td>最近日期</td><td><cc1:CtlDate ID="dtLatestDate" runat="server" /></td></tr>
            <tr><td></td><td><input type="button" id="BtnSave" runat="server" value="保存" /></td></tr>
        </table>
    </form>
</body>
</html>
