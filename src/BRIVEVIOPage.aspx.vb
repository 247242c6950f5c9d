Imports AWWebSvrCtl.CustomControls
Imports System.Web
''' <summary>
''' Saves an uploaded file into the site's UpLoadFiels/RALSAREL/SD folder when the request carries a
''' FileName value. Page_Init turns on the login check before Page_Load runs, and the requested name
''' picks the target file inside that folder.
''' </summary>
Public Class BRIVEVIOPage
    Inherits AWWebSvrCtl.SysPageBase

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        m_bCheckLogin = True   '检查登录
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strFN As String
        strFN = G_objService.SB_MyTrim(Request("FileName"))
        If strFN.Length > 0 Then
            G_objService.Sys_WriteDebug("strFileName", SelectFile.PostedFile.FileName)
            Dim strSourcePath As String = Server.MapPath("~/UpLoadFiels/RALSAREL/SD/")
            '上传的二进制流判断:SelectFile.PostedFile.InputStream
            Dim strBasePath As String = System.IO.Path.GetFullPath(strSourcePath)
            ' GetFullPath resolves any ".." in the name, so the check below sees the real target:
            ' "..\x.txt" lands outside the folder and nothing is written.
            Dim strTargetPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(strBasePath, strFN))
            ' A name resolving to the folder itself is also refused, because its length is not
            ' greater than the base path.
            If strTargetPath.Length <= strBasePath.Length OrElse Not strTargetPath.StartsWith(strBasePath, StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If
            ' FileMode.Create replaces an existing file with that name.
            Dim stream As System.IO.FileStream = New System.IO.FileStream(strTargetPath, System.IO.FileMode.Create)
            Dim buffer(1024) As Byte ' 1 KB（K字节）= 1024 Byte（字节）
            Dim currentChunkSize As Integer
            Dim lFileSize As Integer = 0
            Try
                currentChunkSize = SelectFile.PostedFile.InputStream.Read(buffer, 0, 1024)
                While currentChunkSize > 0
                    ' Counts chunks read, not bytes.
                    lFileSize = lFileSize + 1
                    stream.Write(buffer, 0, currentChunkSize)
                    currentChunkSize = SelectFile.PostedFile.InputStream.Read(buffer, 0, 1024)
                End While
            Finally
                stream.Close()
            End Try
        End If
    End Sub
    Public Function UploadFile(ByVal lHBLID As Integer, ByVal FileData As Object) As String
        Response.Write("BBBBB")
    End Function

End Class
