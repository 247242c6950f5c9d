Imports System.Data.SqlClient
Imports System.Text
Imports AWSysBase.AWAGlobal
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Partial Public Class FinProfitassetsliabilities
    Inherits AWWebSvrCtl.SysPageBase
    Public lSql As String
    Public lTSQL As String


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim fsread As System.IO.FileStream = System.IO.File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SysExclTemple\资产负债利润表.xls")
        Dim hssfworkbook As HSSFWorkbook = New HSSFWorkbook(fsread)
        lSql = Request("MatchSQL")
        ImPortExcel(lSql, hssfworkbook)
        ImPortExcel1(lSql, hssfworkbook)

        Dim filename As String = "资产负债利润表.xls"
        If hssfworkbook Is Nothing Then
            Return
        End If

        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = Encoding.GetEncoding("GB2312")
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(filename, Encoding.UTF8))
            hssfworkbook.Write(Response.OutputStream)
            Response.Write("<script>parent.G_DialogClose();</script>")
        Catch ex As Exception
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try

        hssfworkbook = Nothing

    End Sub

End Class
