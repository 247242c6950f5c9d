<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.TMSOrderPickUpNotice" %>
<!DOCTYPE html>
<html>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
