<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysAllUploadSvrObject" %>
<!DOCTYPE html>
<html>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
