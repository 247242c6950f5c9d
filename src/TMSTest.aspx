<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSTest" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>对账单</title>
</head>
<body>
    <form id="form1" runat="server">
        <div><label>对账对象</label> <cc1:CtlMT ID="mtChkObject" runat="server" MTType="7" /></div>
        <div><label>结算方式</label> <cc1:CtlConst ID="ctStatementType" runat="server" ConstType="9001815" /></div>
        <input type="button" id="BtnSave" runat="server" value="保存" />
    </form>
</body>
</html>
