''' <summary>
''' Three ASP.NET pages read request parameters and system settings through G_objService, hand the
''' work to a helper object, then show or stream the result. WMSAnalysisHisMat shows the grid's base
''' captions on first load; on a postback with valid dates it builds per-day grid headers and turns
''' the filter controls into SQL condition fragments for inbound and outbound records. It then asks
''' AWFinance.Finance for an analysis table, drops configured columns and binds the table to the
''' grid. WMSExcelCheckNote and WMSExcelDownInvo pick a workbook generator from the EDIType
''' parameter and stream the NPOI workbook back as an Excel attachment.
''' </summary>
Public Class WMSAnalysisHisMat
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Set on postback to the inclusive day count of the chosen range; Page_Load declares a local
    ''' lDay of the same name, so an unqualified lDay inside that method means the configured local
    ''' value, not this field.
    ''' </summary>
    Public lDay As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer, lDay As Integer
        Dim nQty As Integer
        Dim strOld As String
        Dim strHide As String

        ' QtyType is converted to a number here and later chooses the measurement mode passed to
        ' GetWMSAnalysis.
        nQty = G_objService.SB_MyVal(Request.QueryString("QtyType"))

        ' Read as a comma-separated list of column names that are removed from the result table
        ' before binding.
        strHide = G_objService.DB_GetSystemValue(20980)
        lDay = G_objService.SB_MyVal(G_objService.DB_GetSystemValue(20981))
        strOld = G_objService.DB_GetSystemValue(20982)
        Dim lNum As Integer = G_objService.SB_MyVal(G_objService.DB_GetSystemValue(20983))



        ' Set on every load, so the grid has its base captions even before any query has run.
        Me.CtlListviewGrid1.CaptionString() = strOld
        If Me.IsPostBack = False Then
            Me.CtlListviewGrid1.Running = False
            Dim dtTemp As Date
            ' Builds the first day of the current month from year and month text, so the default
            ' range runs from the month start to today.
            dtTemp = CDate(Year(Today) & "-" & Month(Today) & "-" & "01")
            Me.dtDateFrom.Value = dtTemp
            Me.dtDateTo.Value = Today
        Else
            If (Me.dtDateFrom.Value >= CDate("2000-1-1") And Me.dtDateTo.Value >= CDate("2000-1-1")) Then
                ' Header positions come from the configured local lDay; for example, a setting of
                ' 10 places a two-column header at 4 and a three-column header at 6.
                Me.CtlListviewGrid1.AddGroupHeader(lDay - 6 + 0, 2, "合计")
                Me.CtlListviewGrid1.AddGroupHeader(lDay - 6 + 2, 3, "平均")
                ' Inclusive count: a three-day range gives DateDiff 2, plus 1, so 3.
                Me.lDay = DateDiff("d", G_objService.DB_MyDate(Me.dtDateFrom.Value), G_objService.DB_MyDate(Me.dtDateTo.Value)) + 1
                For i = 0 To DateDiff("d", G_objService.DB_MyDate(Me.dtDateFrom.Value), G_objService.DB_MyDate(Me.dtDateTo.Value))
                    ' Each day adds three caption columns (in, out, stock), so a three-day range
                    ' appends nine columns.
                    strOld = strOld & ",进[" & lNum & "/1]"
                    strOld = strOld & ",出[" & lNum & "/1]"
                    strOld = strOld & ",存[" & lNum & "/1]"
                    ' Each date header spans three columns starting at lDay + i*3, matching the
                    ' three captions added per day; with lDay 10 the headers start at 10, 13 and
                    ' 16.
                    Me.CtlListviewGrid1.AddGroupHeader(lDay + i * 3, 3, "" & Format(DateAdd(DateInterval.Day, CDbl(i), Me.dtDateFrom.Value), "yyyy-MM-dd") & "")
                Next
                Me.CtlListviewGrid1.CaptionString() = strOld


                Dim strIn As String, strOut As String, lMode As Integer, strMeasure As String
                ' Both fragments use the same filter controls but name different tables, because
                ' inbound and outbound records keep these fields in separate columns.
                strIn = Me.GetQrySQLWMSIn(Me.mtCustomerNo.Value, Me.mtWareHouseNo.Value, Me.mtItemCargoNo.Value, Me.txtItemCodeNo.Value, Me.txtItemStyleNo.Value, Me.txtMaterialNameC.Value, Me.ctInItemStatus.Value, Me.txtInItemMatch1No.Value)
                strOut = Me.GetQrySQLWMSOut(Me.mtCustomerNo.Value, Me.mtWareHouseNo.Value, Me.mtItemCargoNo.Value, Me.txtItemCodeNo.Value, Me.txtItemStyleNo.Value, Me.txtMaterialNameC.Value, Me.ctInItemStatus.Value, Me.txtInItemMatch1No.Value)
                ' Any QtyType other than 1, 2 or 3 keeps the default mode 15000.
                lMode = 15000 ''默认为件数
                If nQty = 1 Then lMode = 15001 ''体积
                If nQty = 2 Then lMode = 15002 ''重量
                If nQty = 3 Then lMode = 15003 ''箱数
                Dim objFin As New AWFinance.Finance(), bIsNull As Boolean, dtTemp As DataTable
                objFin.SetService(Me.G_objService)
                bIsNull = False
                ' bIsNull starts False before this call and is later handed to SetData together
                ' with the table.
                dtTemp = objFin.GetWMSAnalysis(lMode, True, Me.dtDateFrom.Value, Me.dtDateTo.Value, strIn, strOut, bIsNull)
                If strHide.Length > 0 Then
                    Dim k As Integer, l As Integer
                    l = G_objService.SB_SeperateGetCount(strHide, ",")
                    ' Items are fetched by indices 1 to count; DataColumnCollection.Remove throws
                    ' if a listed name is not a column of the table.
                    For k = 1 To l
                        dtTemp.Columns.Remove(G_objService.SB_SeperateGetItem(strHide, k, ","))
                    Next
                End If
                Me.CtlListviewGrid1.SetData(dtTemp, bIsNull)
            Else
                ' Shown when either date is earlier than the fixed lower bound checked above; no
                ' query runs in that case.
                Me.m_strErrorMsg = "请输入开始日期和结束日期！"
            End If

        End If
        Me.CtlListviewGrid1.DoNewUpdate = 544
    End Sub


    ''' <summary>
    ''' Builds a string of " and ..." conditions, one for each non-empty filter, so that it can only
    ''' follow an existing condition; when every filter is empty and the status is negative, the
    ''' result is an empty string.
    ''' </summary>
    Private Function GetQrySQLWMSIn(ByVal strCustomerNo As String, ByVal strWarehouseNo As String, ByVal strMaterialNo As String _
                                  , ByVal strCargoCodeNo As String, ByVal strCargoStyleNo As String, ByVal strCargoName As String _
                                  , ByVal lCargoStatus As Integer, ByVal strItemMatch1No As String _
                                 ) As String

        Dim strTemp As String
        strTemp = ""
        If strCustomerNo.Length > 0 Then
            ' Doubling single quotes keeps the value inside the SQL literal; for example, A'B
            ' becomes InCustomerNo='A''B'.
            strTemp = strTemp & " and WMSInMain.InCustomerNo='" & Replace(strCustomerNo, "'", "''") & "'"
        End If
        If strWarehouseNo.Length > 0 Then
            strTemp = strTemp & " and WMSInMain.WareHouseNo='" & Replace(strWarehouseNo, "'", "''") & "'"
        End If
        If strMaterialNo.Length > 0 Then
            strTemp = strTemp & " and WMSInItem.InItemCargoNo='" & Replace(strMaterialNo, "'", "''") & "'"
        End If
        If strCargoName.Length > 0 Then
            ' The material name is matched as a substring, with wildcards on both sides.
            strTemp = strTemp & " and WMSItCNo.MaterialNameC like '%" & Replace(strCargoName, "'", "''") & "%'"
        End If
        If strCargoCodeNo.Length > 0 Then
            strTemp = strTemp & " and WMSInItem.InItemCodeNo='" & Replace(strCargoCodeNo, "'", "''") & "'"
        End If
        If strCargoStyleNo.Length > 0 Then
            strTemp = strTemp & " and WMSInItem.InItemStyleNo='" & Replace(strCargoStyleNo, "'", "''") & "'"
        End If
        ' A negative status means no status filter; zero and above are compared as a bare number
        ' without quotes.
        If lCargoStatus >= 0 Then
            strTemp = strTemp & " and WMSInItem.InItemStatus=" & lCargoStatus
        End If
        If strItemMatch1No.Length > 0 Then
            strTemp = strTemp & " and WMSInItem.InItemMatch1No='" & Replace(strItemMatch1No, "'", "''") & "'"
        End If
        Return strTemp
    End Function
    ''' <summary>
    ''' Mirrors GetQrySQLWMSIn for the outbound tables, so the same filter values narrow both sides
    ''' of the analysis.
    ''' </summary>
    Private Function GetQrySQLWMSOut(ByVal strCustomerNo As String, ByVal strWarehouseNo As String, ByVal strMaterialNo As String _
                                  , ByVal strCargoCodeNo As String, ByVal strCargoStyleNo As String, ByVal strCargoName As String _
                                  , ByVal lCargoStatus As Integer, ByVal strItemMatch1No As String _
                                 ) As String

        Dim strTemp As String
        strTemp = ""
        If strCustomerNo.Length > 0 Then
            strTemp = strTemp & " and WMSOutMain.OutCustomerNo='" & Replace(strCustomerNo, "'", "''") & "'"
        End If
        If strWarehouseNo.Length > 0 Then
            strTemp = strTemp & " and WMSOutMain.WareHouseNo='" & Replace(strWarehouseNo, "'", "''") & "'"
        End If
        If strMaterialNo.Length > 0 Then
            strTemp = strTemp & " and WMSOutItem.OutItemCargoNo='" & Replace(strMaterialNo, "'", "''") & "'"
        End If
        If strCargoName.Length > 0 Then
            strTemp = strTemp & " and WMSItCNo.MaterialNameC like '%" & Replace(strCargoName, "'", "''") & "%'"
        End If
        If strCargoCodeNo.Length > 0 Then
            strTemp = strTemp & " and WMSOutItem.OutItemCodeNo='" & Replace(strCargoCodeNo, "'", "''") & "'"
        End If
        If strCargoStyleNo.Length > 0 Then
            strTemp = strTemp & " and WMSOutItem.OutItemStyleNo='" & Replace(strCargoStyleNo, "'", "''") & "'"
        End If
        If lCargoStatus >= 0 Then
            ' Unlike the inbound version, status here is checked on WMSPalletDtl rather than on
            ' the item row.
            strTemp = strTemp & " and WMSPalletDtl.PalletDtlStatus=" & lCargoStatus
        End If
        If strItemMatch1No.Length > 0 Then
            strTemp = strTemp & " and WMSOutItem.OutItemMatch1No='" & Replace(strItemMatch1No, "'", "''") & "'"
        End If

        Return strTemp
    End Function
End Class

''' <summary>
''' Streams a check report workbook for the current key; the EDIType parameter chooses which report
''' builder runs.
''' </summary>
Public Class WMSExcelCheckNote
    Inherits AWWebSvrCtl.SysPageBase


    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        i = Me.G_objService.SB_MyVal(Me.Request("EDIType"))
        Dim objTempRpt As Tatium.AWWMSMain.FunCheckReport, wb As NPOI.HSSF.UserModel.HSSFWorkbook, strFileName As String
        objTempRpt = New Tatium.AWWMSMain.FunCheckReport()
        objTempRpt.SetService(Me.G_objService)
        strFileName = ""
        ' 10, 11 and 13 each choose a specific builder; every other value, including a missing
        ' parameter (0), uses the LOG variant.
        If i = 10 Then
            If objTempRpt.MakeCheckReport(wb, Me.m_lKeyID, i, strFileName) = False Then
            End If
        ElseIf i = 11 Then
            If objTempRpt.MakeCheckReportNew(wb, Me.m_lKeyID, i, strFileName) = False Then
            End If
        ElseIf i = 13 Then
            If objTempRpt.MakeCheckReportMiansha(wb, Me.m_lKeyID, i, strFileName) = False Then
            End If
        Else
            If objTempRpt.MakeCheckReportNewLOG(wb, Me.m_lKeyID, i, strFileName) = False Then
            End If
        End If
        ' Clearing first drops any output already buffered, so only the workbook bytes are sent.
        Response.Clear()
        Response.ContentType = "application/x-excel"
        Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
        ' The file name is URL-encoded so that non-ASCII characters survive in the
        ' Content-Disposition header.
        Response.AddHeader("Content-Disposition", String.Format("attachment; filename=" + System.Web.HttpUtility.UrlEncode(strFileName)))  '转码
        wb.Write(Response.OutputStream)
        Response.Flush()
        ' Suppressing content after the flush stops the page markup from being appended to the
        ' workbook stream.
        Response.SuppressContent = True
        wb = Nothing
    End Sub
End Class
''' <summary>
''' Streams an exported workbook for the current key: EDIType 10 builds the stock fee export, and
''' any other value builds the check note export.
''' </summary>
Public Class WMSExcelDownInvo
    Inherits AWWebSvrCtl.SysPageBase


    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        i = Me.G_objService.SB_MyVal(Me.Request("EDIType"))
        Dim wb As NPOI.HSSF.UserModel.HSSFWorkbook, objTemp As Tatium.AWWMSMain.WMSFunExpExcel
        objTemp = New Tatium.AWWMSMain.WMSFunExpExcel()
        objTemp.SetService(Me.G_objService)
        Dim strFileName As String
        strFileName = ""
        If i = 10 Then
            If objTemp.MakeExpStockFee(wb, Me.m_lKeyID, strFileName) = False Then
            End If
        Else
            If objTemp.MakeExpCheckNote(wb, Me.m_lKeyID, strFileName) = False Then
            End If
        End If
        Response.Clear()
        Response.ContentType = "application/x-excel"
        Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
        ' Same download sequence as WMSExcelCheckNote: clear, headers, write the workbook, flush,
        ' then suppress the rest of the page output.
        Response.AddHeader("Content-Disposition", String.Format("attachment; filename=" + System.Web.HttpUtility.UrlEncode(strFileName)))  '转码
        wb.Write(Response.OutputStream)
        Response.Flush()
        Response.SuppressContent = True
        wb = Nothing
    End Sub
End Class
