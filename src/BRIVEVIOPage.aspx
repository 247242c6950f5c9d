<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.BRIVEVIOPage" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>上传</title>
    <script type="text/javascript">
        function SetFileName(o) {
            var n = o.value.replace(/^.*[\\\/]/, '');
            document.getElementById('Form1').action = 'BRIVEVIOPage.aspx?FileName=' + encodeURIComponent(n);
        }
    </script>
</head>
<body>
    <form id="Form1" runat="server" enctype="multipart/form-data">
        <input type="file" id="SelectFile" runat="server" onchange="SetFileName(this)" />
        <input type="submit" id="BtnSave" runat="server" value="上传" />
    </form>
</body>
</html>
