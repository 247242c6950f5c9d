' Builds a report workbook for the page's m_lKeyID, of the kind chosen by the EDIType request
' value, and streams it to the browser as an Excel download.
Imports Tatium.AWWMSMain
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Partial Public Class WMSPlaneOrderDown
    Inherits AWWebSvrCtl.SysPageBase


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim iEDIType As Integer
        iEDIType = CInt(G_objService.SB_MyVal(Request("EDIType")))

        Dim objFunReport As New WMSFunReport
        objFunReport.SetService(G_objService)
        Dim bk As HSSFWorkbook
        Dim strOutFileName As String = ""

        ' bk and strOutFileName go in unset; the later Write and the download name depend on this
        ' call filling both.
        Call objFunReport.MakeCheckReport(bk, m_lKeyID, iEDIType, strOutFileName)

        '生成excel
        G_objService.Sys_WriteDebug("888", strOutFileName)
        Response.Clear()
        Response.ContentType = "application/x-excel"
        Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
        ' The file name is URL-encoded so that non-ASCII characters fit in the header.
        Response.AddHeader("Content-Disposition", String.Format("attachment; filename=" & System.Web.HttpUtility.UrlEncode(strOutFileName)))

        bk.Write(Response.OutputStream)
        Response.Flush()
        ' This stops the page's own markup from being appended after the workbook bytes.
        Response.SuppressContent = True
        bk = Nothing

    End Sub

End Class
