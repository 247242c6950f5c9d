<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSTsMatWarnRule_Import" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>导入费用模板</title>
</head>
<body>
    <form id="Form1" runat="server" enctype="multipart/form-data">
        <table>
            <tr><td>Excel文件</td><td><input type="file" id="SelectFile" runat="server" /></td>
                <td><input type="button" id="BtnSave" runat="server" value="导入" /></td></tr>
        </table>
        <div>未导入的行：</div>
        <cc1:CtlListViewMy ID="Ctllistview1" runat="server" />
    </form>
</body>
</html>
