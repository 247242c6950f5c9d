Imports Microsoft.Office.Interop
''' <summary>
''' Serves a stored service-order file, found by its OrderPicID, in one of three ways: a browser
''' redirect, a streamed image, or an Excel workbook converted to HTML.
''' </summary>
Public Class SvcShowFile
    Inherits AWWebSvrCtl.SysPageBase

    Private lFormType As Integer
    ''' <summary>
    ''' Stays Nothing when no SvcOrderPic row matches, so Page_Load then writes nothing.
    ''' </summary>
    Private strFilePath As String
    Private lPicID As Integer
    ''' <summary>
    ''' A value of 1 sends the browser to the file's own URL; any other value takes the preview
    ''' path.
    ''' </summary>
    Private Picyl As Integer = 0

    ''' <summary>
    ''' 文件预览
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' MainKey is the OrderPicID and passes through CInt, so only a number reaches the SQL
        ' below.
        lPicID = CInt(G_objService.SB_MyVal(Request("MainKey")))

        Picyl = CInt(G_objService.SB_MyVal(Request("PIC")))
        Dim rst As ADODB.Recordset = G_objService.DB_ExecSelectSQL("select PicPath from SvcOrderPic where OrderPicID=" & lPicID, False)
        If rst.EOF = False Then
            ' The upload folder (system value 10210), where SysAllUploadSvr keeps the files.
            strFilePath = G_objService.DB_GetSystemValue(10210) & rst.Fields("PicPath").Value.ToString.Replace("\", IO.Path.DirectorySeparatorChar)
        End If

        If strFilePath IsNot Nothing AndAlso strFilePath.Trim.Length > 0 Then
            G_objService.Sys_WriteDebug("strFilePath", strFilePath)
            If System.IO.File.Exists(strFilePath) Then
                If Picyl = 1 Then
                    ' The application folder is cut off by length, not compared, so this assumes
                    ' the file lies under PhysicalApplicationPath. Example: "D:\Web\" and
                    ' "D:\Web\Up\a.jpg" give "~/Up\a.jpg", and the backslash is turned into a
                    ' slash below.
                    strFilePath = ResolveUrl("~/" & strFilePath.Substring(Request.PhysicalApplicationPath.Length))
                    G_objService.Sys_WriteDebug("strFilePath", strFilePath)
                    ' The redirect is done by a script in the response rather than by
                    ' Response.Redirect.
                    Me.Response.Write("<script>window.location.href='" & strFilePath.Replace("\", "/") & "';</script>")
                Else
                    PreView(strFilePath)
                End If
            Else
                ' For a missing file, the reply is a plain-text message naming the full path, and
                ' Response.End stops further page output.
                Me.Response.ContentType = "text/plain"
                Me.Response.ContentEncoding = System.Text.Encoding.UTF8
                Me.Response.AddHeader("content-disposition", "filename=NoFind")
                Me.Response.Write("未发现当前文件！ 请检查当前路径：" & strFilePath)
                Me.Response.End()
            End If
        End If
    End Sub
    ''' <summary>
    ''' 文件预览函数
    ''' </summary>
    Private Sub PreView(ByVal strPath As String)
        ' The extension is everything from the last dot. A path with no dot, or a dot only at
        ' position 0, is skipped.
        If strPath.LastIndexOf(".") > 0 Then
            ' Example: "C:\f\Rep.XLSX" gives ".XLSX", which is lower-cased to ".xlsx" and sent to
            ' Excel. Extensions not listed, such as ".png" or ".pdf", produce no output.
            Dim strFile As String = strPath.Substring(strPath.LastIndexOf("."), strPath.Length - strPath.LastIndexOf("."))
            Select Case strFile.ToLower
                Case ".xls", ".xlsx", ".xlsm"
                    PreViewExcel(strPath)
                Case ".jpg", ".bmp", ".tiff", ".gif"
                    PreViewPic(strPath)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' 预览图片
    ''' </summary>
    Private Sub PreViewPic(ByVal strPath As String)
        ' The file name is the text after the last backslash. With no backslash, LastIndexOf
        ' returns -1 and the whole path is used.
        Dim strFileName As String = strPath.Substring(strPath.LastIndexOf("\") + 1)
        Me.Response.ContentType = "images/*"
        Me.Response.ContentEncoding = System.Text.Encoding.UTF8
        Me.Response.AddHeader("content-disposition", "filename=" & strFileName)
        Me.Response.WriteFile(strPath)
        Me.Response.End()
    End Sub
    ''' <summary>
    ''' 预览txt
    ''' </summary>
    Private Sub PreViewTxt(ByVal strPath As String)
        Dim strFileName As String = strPath.Substring(strPath.LastIndexOf("\") + 1)
        Me.Response.ContentType = "text/plain"
        Me.Response.ContentEncoding = System.Text.Encoding.UTF8
        Me.Response.AddHeader("content-disposition", "filename=" & strFileName)
        Me.Response.WriteFile(strPath)
        Me.Response.End()
    End Sub

    ''' <summary>
    ''' Opens the workbook through Excel automation with its window and alerts off, saves it as HTML
    ''' under the application's SvcPreShow folder in a subfolder named by LG_GetParaStr(101), then
    ''' redirects the browser to that HTML.
    ''' </summary>
    Private Sub PreViewExcel(ByVal strPath As String)
        Dim app As Excel.Application = Nothing
        Dim book As Excel.Workbook = Nothing
        Try
            app = New Excel.Application()
            app.Visible = False
            app.DisplayAlerts = False
            book = app.Workbooks.Open(strPath)
            Dim format As Object = Excel.XlFileFormat.xlHtml
            Dim excelXml As String = System.IO.Path.GetFileNameWithoutExtension(strPath) & ".html"
            ' The folder path depends on parameter 101, so each distinct value gets its own output
            ' folder, created on first use.
            Dim strFilePath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SvcPreShow\" & G_objService.LG_GetParaStr(101) & "\"
            If Not IO.Directory.Exists(strFilePath) Then
                IO.Directory.CreateDirectory(strFilePath)
            End If
            Dim pdfPath As String = strFilePath & excelXml
            book.SaveAs(pdfPath, format)
            book.Close()
            app.Quit()
            Dim strInfo As String = Me.Request.Url.ToString
            ' The query string is dropped so that the replacement below yields a plain path.
            If strInfo.IndexOf("?") > 0 Then
                strInfo = strInfo.Substring(0, strInfo.IndexOf("?"))
            End If
            ' Example: "/app/SvcShowFile.aspx?MainKey=5" with parameter "X" and "Rep.xlsx" becomes
            ' "/app/X/Rep.html".
            Response.Redirect(strInfo.Replace("SvcShowFile.aspx", G_objService.LG_GetParaStr(101) & "/") & excelXml)
        Catch ex As Exception
            ' On any exception the message is logged and the workbook and Excel are closed if they
            ' were created. Nothing is written to the response here.
            G_objService.Sys_WriteDebug("PreViewExcel", ex.Message)
            If Not book Is Nothing Then
                book.Close()
            End If
            If Not app Is Nothing Then
                app.Quit()
            End If
        End Try
    End Sub


End Class
