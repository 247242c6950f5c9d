<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.GPSMapCarTrack" %>
<%@ Register TagPrefix="cc1" Namespace="AWWebSvrCtl.CustomControls" Assembly="ObneNia" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>车辆轨迹</title>
</head>
<body>
    <form id="Form1" runat="server">
        <div id="GPSArray">[<%= strArray %>]</div>
    </form>
</body>
</html>
