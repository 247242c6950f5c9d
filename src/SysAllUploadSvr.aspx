<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysAllUploadSvr" %>
<!DOCTYPE html>
<html>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
