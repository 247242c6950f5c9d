<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BMSReprint" %>
<!DOCTYPE html>
<html>
<head runat="server" id="Head1">
    <meta charset="utf-8" />
    <title>发票重打</title>
</head>
<body>
    <form id="form1" runat="server">
        <div id="Result" data-our="<%= our %>"><%= HttpUtility.HtmlEncode(strmsg) %></div>
        <textarea id="SaveJosn" style="display:none"><%= HttpUtility.HtmlEncode(strSaveJosn) %></textarea>
    </form>
</body>
</html>
