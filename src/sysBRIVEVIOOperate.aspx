<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.sysBRIVEVIOOperate" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server"><title></title></head>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
