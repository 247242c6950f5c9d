<%@ Page Language="C#" AutoEventWireup="false" Inherits="ObneNia.SysAllUploadCliNew" %>
<!DOCTYPE html>
<html>
<head>
    <meta charset="utf-8" />
    <title>上传文件</title>
</head>
<body>
    <form id="formUpload" method="post" enctype="multipart/form-data" action="SysAllUploadSvr.aspx<%= strPara %>">
        <input type="file" name="UpFile" multiple="multiple" />
        <input type="submit" value="上传" />
    </form>
</body>
</html>
