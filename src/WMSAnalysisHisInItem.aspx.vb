' Shows a day-by-day inbound, outbound and stock grid for a date range. On first load it fills the
' date boxes with the first of the current month and today, and leaves the grid not running. On
' postback it adds three captioned columns per day with a date group header over each trio. It
' then builds matching inbound and outbound SQL filters from the search boxes and chooses a
' function ID from the QtyType query value. Finally it fetches the table through
' AWFinance.Finance, drops the configured columns and binds the result.
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Public Class WMSAnalysisHisInItem
    Inherits SysPageBase
    ''' <summary>
    ''' Inclusive day count of the range, set only on a postback with valid dates and otherwise left
    ''' at 0; for example, the 1st to the 3rd gives 3.
    ''' </summary>
    Public lDay As Integer = 0
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim liSearchType As Integer = G_objService.SB_MyVal(Request.QueryString("QtyType"))
        ' Comma-separated list of column names that are removed from the result before binding.
        Dim strFieldName As String = G_objService.DB_GetSystemValue(20985)
        ' Grid column index where the first day's group of three columns starts.
        Dim iFieldNo As Integer = G_objService.SB_MyVal(G_objService.DB_GetSystemValue(20986))
        Dim strFieldDesc As String = G_objService.DB_GetSystemValue(20987)
        Dim iQtyFormat As Integer = G_objService.SB_MyVal(G_objService.DB_GetSystemValue(20988))
        ' Base caption is applied on every request; a valid postback replaces it with the per-day
        ' caption built below.
        CtlListviewGrid1.CaptionString = strFieldDesc
        If Not IsPostBack Then
            CtlListviewGrid1.Running = False
            ' Builds the first day of the current month by parsing a "year-month-01" string.
            Dim dt As Date = CDate(Year(Date.Today) & "-" & Month(Date.Today) & "-01")
            dtDateFrom.Value = dt
            dtDateTo.Value = Date.Today()
        Else
            ' Both dates must compare at or after 2000-1-1, otherwise only an error message is set
            ' and the grid is not filled.
            If dtDateFrom.Value >= "2000-1-1" And dtDateTo.Value >= "2000-1-1" Then
                lDay = DateDiff("d", G_objService.DB_MyDate(dtDateFrom.Value), G_objService.DB_MyDate(dtDateTo.Value)) + 1
                ' iDay excludes the end day, so the loop from 0 to iDay runs lDay times.
                Dim iDay As Integer = DateDiff("d", G_objService.DB_MyDate(dtDateFrom.Value), G_objService.DB_MyDate(dtDateTo.Value))
                Dim i As Integer = 0
                For i = 0 To iDay
                    ' Each day appends in (进), out (出) and stock (存) captions carrying the
                    ' quantity format.
                    strFieldDesc = strFieldDesc + ",进[" + CStr(iQtyFormat) + "/1]"
                    strFieldDesc = strFieldDesc + ",出[" + CStr(iQtyFormat) + "/1]"
                    strFieldDesc = strFieldDesc + ",存[" + CStr(iQtyFormat) + "/1]"
                    ' Day i covers columns iFieldNo+3i to iFieldNo+3i+2; with iFieldNo 5 and i 1,
                    ' columns 8 to 10 are headed with the start date plus one day.
                    CtlListviewGrid1.AddGroupHeader((iFieldNo + i * 3), 3, Format(DateAdd(DateInterval.Day, i, dtDateFrom.Value), "yyyy-MM-dd"))
                Next i
                CtlListviewGrid1.CaptionString = strFieldDesc
                ' Both filters take the same search values so the inbound and outbound sides
                ' select the same goods.
                Dim strQrySqlWMSIn As String = GetQrySQLWMSIn(mtCustomerNo.Value, mtWareHouseNo.Value, mtItemCargoNo.Value, txtItemStyleNo.Value, txtItemStyleNo.Value, txtMaterialNameC.Value, txtItemCodeNo.Value, txtInItemMatch1No.Value)
                Dim strQrySqlWMSOut As String = GetQrySQLWMSOut(mtCustomerNo.Value, mtWareHouseNo.Value, mtItemCargoNo.Value, txtItemStyleNo.Value, txtItemStyleNo.Value, txtMaterialNameC.Value, txtItemCodeNo.Value, txtInItemMatch1No.Value)
                Dim iFunctionID As Integer = 15010
                ' QtyType values 1, 2 and 3 select 15011, 15012 and 15013; any other value keeps
                ' 15010.
                Select Case liSearchType
                    Case 1
                        iFunctionID = 15011
                    Case 2
                        iFunctionID = 15012
                    Case 3
                        iFunctionID = 15013
                End Select
                Dim objFIN As New AWFinance.Finance
                objFIN.SetService(G_objService)
                Dim bAsc As Boolean = False
                ' bAsc starts False, and this same variable is later handed to SetData along with
                ' the table.
                Dim dt2 As DataTable = objFIN.GetWMSAnalysis(iFunctionID, True, dtDateFrom.Value, dtDateTo.Value, strQrySqlWMSIn, strQrySqlWMSOut, bAsc)
                If strFieldName.Length > 0 Then
                    Dim i2 As Integer = G_objService.SB_SeperateGetCount(strFieldName, ",")
                    For i = 1 To i2
                        ' DataTable.Columns.Remove throws if a listed name is not a column of the
                        ' result.
                        dt2.Columns.Remove(G_objService.SB_SeperateGetItem(strFieldName, i, ","))
                    Next
                End If
                CtlListviewGrid1.SetData(dt2, bAsc)
            Else
                ' Asks the user to enter both a start date and an end date.
                m_strErrorMsg = "请输入开始日期和结束日期！"
            End If
        End If
        ' Set on every request, whether first load, valid postback or error.
        CtlListviewGrid1.DoNewUpdate = 544
    End Sub
    ''' <summary>
    ''' Returns AND-joined conditions for the inbound tables, each starting with " and ", and
    ''' returns an empty string when no box is filled. Quotes are doubled, so customer A'B gives "
    ''' and WMSInMain.InCustomerNo='A''B'".
    ''' </summary>
    Private Function GetQrySQLWMSIn(ByVal strCustomerNo As String, ByVal strWarehouseNo As String,
           ByVal strMaterialNo As String, ByVal strCargoCodeNo As String,
           ByVal strCargoStyleNo As String, ByVal strCargoName As String,
           ByVal strItemCodeNo As String, ByVal strItemMatch1No As String) As String
        GetQrySQLWMSIn = ""
        If strCustomerNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInMain.InCustomerNo='" + Replace(strCustomerNo, "'", "''") + "'"
        If strWarehouseNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInMain.WareHouseNo='" + Replace(strWarehouseNo, "'", "''") + "'"
        If strMaterialNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInItem.InItemCargoNo='" + Replace(strMaterialNo, "'", "''") + "'"
        ' The name matches anywhere in MaterialNameC through wildcards on both sides.
        If strCargoName.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSItCNo.MaterialNameC like '%" + Replace(strCargoName, "'", "''") + "%'"
        If strCargoCodeNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInItem.InItemCargoNo='" + Replace(strCargoCodeNo, "'", "''") + "'"
        If strCargoStyleNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInItem.InItemStyleNo='" + Replace(strCargoStyleNo, "'", "''") + "'"
        If strItemCodeNo.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInItem.InItemCodeNo='" + Replace(strItemCodeNo, "'", "''") + "'"
        If strItemMatch1No.Length > 0 Then GetQrySQLWMSIn = GetQrySQLWMSIn + " and WMSInItem.InItemMatch1No='" + Replace(strItemMatch1No, "'", "''") + "'"
        Return GetQrySQLWMSIn
    End Function
    ''' <summary>
    ''' Same conditions as GetQrySQLWMSIn but against the outbound tables and Out-prefixed columns;
    ''' keep the two in step when either changes.
    ''' </summary>
    Private Function GetQrySQLWMSOut(ByVal strCustomerNo As String, ByVal strWarehouseNo As String,
           ByVal strMaterialNo As String, ByVal strCargoCodeNo As String,
           ByVal strCargoStyleNo As String, ByVal strCargoName As String,
           ByVal strItemCodeNo As String, ByVal strItemMatch1No As String) As String
        GetQrySQLWMSOut = ""
        If strCustomerNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutMain.OutCustomerNo='" + Replace(strCustomerNo, "'", "''") + "'"
        If strWarehouseNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutMain.WareHouseNo='" + Replace(strWarehouseNo, "'", "''") + "'"
        If strMaterialNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutItem.OutItemCargoNo='" + Replace(strMaterialNo, "'", "''") + "'"
        If strCargoName.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSItCNo.MaterialNameC like '%" + Replace(strCargoName, "'", "''") + "%'"
        If strCargoCodeNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutItem.OutItemCargoNo='" + Replace(strCargoCodeNo, "'", "''") + "'"
        If strCargoStyleNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutItem.OutItemStyleNo='" + Replace(strCargoStyleNo, "'", "''") + "'"
        If strItemCodeNo.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutItem.OutItemCodeNo='" + Replace(strItemCodeNo, "'", "''") + "'"
        If strItemMatch1No.Length > 0 Then GetQrySQLWMSOut = GetQrySQLWMSOut + " and WMSOutItem.OutItemMatch1No='" + Replace(strItemMatch1No, "'", "''") + "'"
        Return GetQrySQLWMSOut
    End Function
End Class
