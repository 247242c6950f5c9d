' Imports fee-template rows from an uploaded Excel workbook and saves them as fee groups and fee
' lines. The save button reads the first sheet of an .xls or .xlsx file into a DataTable of
' strings, placing each value by matching its column's header text. SaveToDB then checks every row
' against master tables, creates a fee group or a line where none matches, and saves one fee
' record for each row that passes. Rows that fail a check are copied with an error message into a
' result table, and only that table is shown in the list view. The two page-level business objects
' are reused across rows, so their service must be bound in Page_Load before any save.
Imports AWSvcMain
Imports System.IO
Imports System.Data
Imports AWWebSvrCtl
Imports System.Web
Imports AWWebSvrCtl.CustomControls
Imports NPOI
Imports NPOI.HSSF.UserModel
Imports NPOI.SS
Imports NPOI.SS.Util
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Public Class TMSTsMatWarnRule_Import
    Inherits SysPageBase


    ''' <summary>
    ''' Reused for every fee group that SaveToDB has to create. ClearData is called before each use,
    ''' so no values carry over from an earlier row.
    ''' </summary>
    Dim oMT As New MTFeeGroup
    ''' <summary>
    ''' Reused for every accepted row. SaveToDB clears it with ClearData(False) and refills it
    ''' before each SaveToDB call.
    ''' </summary>
    Dim oTsInPutFee As New TsInputFee
    ''' <summary>
    ''' Both shared objects get the page's service on every load, because the click handler that
    ''' saves through them runs after Load in the same request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oMT.SetService(Me.G_objService)
        oTsInPutFee.SetService(Me.G_objService)
        Me.Ctllistview1.DoNewUpdate = 512
    End Sub

    ''' <summary>
    ''' Checks the upload by name and extension, parses it with the reader that matches the format,
    ''' and shows the rows that could not be imported. The caption is built from the header list the
    ''' reader used, plus one entry for the error text that SaveToDB adds.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        Dim strFileName As String
        Dim strExt As String
        Dim oDataTable As DataTable


        strFileName = SelectFile.PostedFile.FileName
        ' An empty posted name means no file was chosen. The message is left in m_strErrorMsg and
        ' nothing is parsed.
        If strFileName = "" Then

            m_strErrorMsg = "请上传文件"

            Exit Sub
        End If
        strExt = Path.GetExtension(strFileName)
        ' The extension is compared in lower case, so ".XLSX" is accepted. Any other extension
        ' stops here before a reader is chosen.
        Select Case strExt.ToLower.Trim
            Case ".xls", ".xlsx"
            Case Else
                m_strErrorMsg = "请上传excel文件。"
                Exit Sub
        End Select
        oDataTable = Nothing
        Dim strTitle As String = ""
        ' Only the two extensions let through above reach this point, so one of the readers always
        ' runs and fills strTitle through ByRef.
        Select Case strExt.ToLower.Trim
            Case ".xls"
                oDataTable = ReadExecl_xls(SelectFile.PostedFile.InputStream, strTitle)
            Case ".xlsx"
                oDataTable = ReadExecl_xlsx(SelectFile.PostedFile.InputStream, strTitle)
        End Select
        oDataTable = SaveToDB(oDataTable)
        ' The title already lists the 22 header names. The appended entry matches the errMsg
        ' column, which SaveToDB adds last to the returned table.
        Ctllistview1.CaptionString = strTitle & ",错误消息[3000/2]"
        Ctllistview1.SetData(oDataTable, False)
    End Sub

    ''' <summary>
    ''' Reads the first sheet of an .xlsx stream. Row 0 is the header row, and each later row
    ''' becomes one DataRow. A cell is placed by matching its header text against the list l, so
    ''' spreadsheet columns may come in any order and unknown headers are ignored.
    ''' </summary>
    Private Function ReadExecl_xlsx(ByVal oStream As Stream, ByRef strTitle As String) As DataTable


        Dim wk As New XSSFWorkbook(oStream)
        Dim ws As XSSFSheet = DirectCast(wk.GetSheetAt(0), XSSFSheet)

        ' Internal column names. Position n here must be the column for the header at position n
        ' in l, because the value is written to dr(index of the header in l). Both lists hold 22
        ' entries and must be changed together.
        Dim ageColName() As String = {"FeeFroupName", "InnerType", "Customer", "Depament", "Sention", "Probject", "FromCity", "DesCity", "LinerNo", "FeeName", "FeeObject", "ProfitCenter", "TheScopeS", "TheScopeE", _
            "UnitPrice", "UnitPriceS", "NumType", "CarType", "MinMoney", "Cash", "OrderType", "DayNum"}

        ' Header texts expected in row 0. They are compared after SB_MyTrim and must otherwise
        ' match exactly; a header spelled differently leaves its column empty in every row.
        Dim l As ArrayList = New ArrayList()
        l.Add("费用模板名称")
        l.Add("业务类型")
        l.Add("客户")
        l.Add("分公司")
        l.Add("部门")
        l.Add("所属项目")
        l.Add("始发站点")
        l.Add("目的站点")
        l.Add("线路")
        l.Add("费用类型")
        l.Add("费用对象")
        l.Add("利润中心")
        l.Add("范围从")
        l.Add("范围到")
        l.Add("单价(主)")
        l.Add("单价(次)")
        l.Add("数量类型")
        l.Add("车型")
        l.Add("最低费用")
        l.Add("收付")
        l.Add("订单类型")
        l.Add("要求到达天数")


        ' Builds the caption text, for example "费用模板名称[1500/2],业务类型[1500/2]" for the first two
        ' entries, then strips the comma left after the last one.
        For Each sValue As String In l
            strTitle = strTitle & sValue & "[1500/2]" & ","
        Next
        Do While Right(strTitle, 1) = ","
            strTitle = Left(strTitle, strTitle.Length - 1)
        Loop
        Dim dt As New DataTable
        For Each a As String In ageColName
            dt.Columns.Add(a, Type.GetType("System.String"))
        Next

        ' Starts at 1 to skip the header row. LastRowNum is zero-based, so a sheet with a header
        ' and three data rows loops from 1 to 3. Rows absent from the sheet are skipped.
        For rowIndex As Integer = 1 To ws.LastRowNum
            Dim myRow1 As XSSFRow = DirectCast(ws.GetRow(0), XSSFRow)
            Dim myRow2 As XSSFRow = DirectCast(ws.GetRow(rowIndex), XSSFRow)
            If myRow2 Is Nothing Then
                Continue For
            End If

            ' The row is added before any cell is read. A sheet row whose cells all fall under
            ' unknown headers therefore still yields an all-empty DataRow, which SaveToDB reports
            ' as missing a template name.
            Dim dr As DataRow = dt.NewRow
            dt.Rows.Add(dr)
            ' The scan runs up to the data row's last cell. An index with no cell gives Nothing
            ' and is skipped below.
            For cellIndex As Integer = 0 To myRow2.LastCellNum - 1
                Dim myCell1 As XSSFCell = DirectCast(myRow1.GetCell(cellIndex), XSSFCell)
                Dim myCell2 As XSSFCell = DirectCast(myRow2.GetCell(cellIndex), XSSFCell)
                If myCell2 Is Nothing Or myCell1 Is Nothing Then
                    Continue For
                End If

                Dim intIndex1 As Integer
                ' IndexOf returns -1 for a header that is not in l, and that cell is dropped.
                intIndex1 = l.IndexOf(getCellValue(myCell1))

                If intIndex1 > -1 Then
                    dr(intIndex1) = getCellValue(myCell2)
                End If
            Next

        Next

        Return dt
    End Function

    ''' <summary>
    ''' Turns a cell into trimmed text for both readers. The parameter is Object, so the property
    ''' calls are resolved at run time on whichever NPOI cell type is passed.
    ''' </summary>
    Private Function getCellValue(ByVal cell As Object) As String
        Select Case cell.CellType
            Case CellType.Unknown
                Return G_objService.SB_MyTrim(cell.StringCellValue)
            ' Numeric cells, including cells formatted as dates, come back as the text of their
            ' Double value.
            Case CellType.Numeric
                Return G_objService.SB_MyTrim(cell.NumericCellValue)
            Case CellType.String
                Return G_objService.SB_MyTrim(cell.StringCellValue)
            Case CellType.Formula
                ' A formula is read through its cached result: numeric results as numbers, and
                ' every other result type through StringCellValue.
                If cell.CachedFormulaResultType = CellType.Numeric Then
                    Return G_objService.SB_MyTrim(cell.NumericCellValue)
                End If
                Return G_objService.SB_MyTrim(cell.StringCellValue)
            Case CellType.Blank
                Return ""
            Case CellType.Boolean
                Return G_objService.SB_MyTrim(cell.BooleanCellValue)
            Case CellType.Error
                Return G_objService.SB_MyTrim(cell.ErrorCellString)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Uses the same layout and header matching as ReadExecl_xlsx, for the older .xls format
    ''' through HSSF.
    ''' </summary>
    Private Function ReadExecl_xls(ByVal oStream As Stream, ByRef strTitle As String) As DataTable
        Dim wk As New HSSFWorkbook(oStream)
        Dim ws As HSSFSheet = DirectCast(wk.GetSheetAt(0), HSSFSheet)

        Dim ageColName() As String = {"FeeFroupName", "InnerType", "Customer", "Depament", "Sention", "Probject", "FromCity", "DesCity", "LinerNo", "FeeName", "FeeObject", "ProfitCenter", "TheScopeS", "TheScopeE", _
            "UnitPrice", "UnitPriceS", "NumType", "CarType", "MinMoney", "Cash", "OrderType", "DayNum"}

        Dim l As ArrayList = New ArrayList()
        l.Add("费用模板名称")
        l.Add("业务类型")
        l.Add("客户")
        l.Add("分公司")
        l.Add("部门")
        l.Add("所属项目")
        l.Add("始发站点")
        l.Add("目的站点")
        l.Add("线路")
        l.Add("费用类型")
        l.Add("费用对象")
        l.Add("利润中心")
        l.Add("范围从")
        l.Add("范围到")
        l.Add("单价(主)")
        l.Add("单价(次)")
        l.Add("数量类型")
        l.Add("车型")
        l.Add("最低费用")
        l.Add("收付")
        l.Add("订单类型")
        l.Add("要求到达天数")


        For Each sValue As String In l
            strTitle = strTitle & sValue & "[1500/2]" & ","
        Next
        Do While Right(strTitle, 1) = ","
            strTitle = Left(strTitle, strTitle.Length - 1)
        Loop
        Dim dt As New DataTable
        For Each a As String In ageColName
            dt.Columns.Add(a, Type.GetType("System.String"))
        Next

        For rowIndex As Integer = 1 To ws.LastRowNum
            Dim myRow1 As HSSFRow = DirectCast(ws.GetRow(0), HSSFRow)
            Dim myRow2 As HSSFRow = DirectCast(ws.GetRow(rowIndex), HSSFRow)
            If myRow2 Is Nothing Then
                Continue For
            End If

            Dim dr As DataRow = dt.NewRow
            dt.Rows.Add(dr)
            ' Here the bound comes from the header row's count of physical cells, inclusive.
            ' Indexes with no cell in either row give Nothing and are skipped below.
            For cellIndex As Integer = 0 To myRow1.PhysicalNumberOfCells
                Dim myCell1 As HSSFCell = DirectCast(myRow1.GetCell(cellIndex), HSSFCell)
                Dim myCell2 As HSSFCell = DirectCast(myRow2.GetCell(cellIndex), HSSFCell)
                If myCell2 Is Nothing Or myCell1 Is Nothing Then
                    Continue For
                End If

                Dim intIndex1 As Integer
                intIndex1 = l.IndexOf(getCellValue(myCell1))

                If intIndex1 > -1 Then
                    dr(intIndex1) = getCellValue(myCell2)
                End If
            Next

        Next

        Return dt

    End Function

    ''' <summary>
    ''' Checks each imported row against master data in a fixed order and saves the rows that pass.
    ''' It returns the source columns plus errMsg, holding only the rejected rows, each with the
    ''' message of the first check it failed. Accepted rows leave no trace in the result. With
    ''' Nothing as input it sets the upload message and returns Nothing.
    ''' </summary>
    Private Function SaveToDB(ByVal dataSource As DataTable) As DataTable
        Dim dt As DataTable

        If dataSource Is Nothing Then
            Me.m_strErrorMsg = "请上传文件"
            Exit Function
        End If
        ' Clone copies the column schema without rows, so the result starts empty.
        dt = dataSource.Clone
        dt.Columns.Add("errMsg", Type.GetType("System.String")) '添加一列错误消息
        Dim strSQL As String = ""
        Dim oSet As DataTable = Nothing

        For Each dr As DataRow In dataSource.Rows

            Dim strFeeFroupName As String = G_objService.SB_MyTrim(dr.Item("FeeFroupName"))
            ' The template name is required, and later it is one of the three values that identify
            ' a fee group.
            If strFeeFroupName = "" Then
                ' Every rejection copies all source columns into a new result row, sets errMsg and
                ' moves to the next row, so the later checks do not run for that row.
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "未指定模板名称"
                Continue For
            End If

            Dim strCutomer As String = G_objService.SB_MyTrim(dr.Item("Customer"))
            Dim strCutomerNo As String = ""
            ' The customer is required and must match MTobject.ObjectNameC exactly. Its ObjectNo
            ' becomes the key for the group and the fee's default object.
            If strCutomer = "" Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "请指定客户信息"
                Continue For
            Else
                strSQL = "Select ObjectNo From MTobject Where ObjectNameC='" & G_objService.SB_MyTrim(strCutomer).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "客户信息不存在"
                    Continue For
                End If
                ' If several objects share the name, the first row returned is used.
                strCutomerNo = oSet.Rows(0).Item("ObjectNo")
            End If

            Dim strDepament As String = G_objService.SB_MyTrim(dr.Item("Depament"))
            Dim strDepamentNo As String = ""
            ' Branch and department are optional. When given, they must exist by name; when blank,
            ' the code stays an empty string and is saved that way on a new group.
            If strDepament <> "" Then
                strSQL = "Select DepartmentNo From MTDepartment Where DepartmentNameC='" & G_objService.SB_MyTrim(strDepament).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "分公司信息不存在"
                    Continue For
                End If
                strDepamentNo = oSet.Rows(0).Item("DepartmentNo")
            End If

            Dim strSention As String = G_objService.SB_MyTrim(dr.Item("Sention"))
            Dim strSentionNo As String = ""
            If strSention <> "" Then
                strSQL = "Select SectionNo From MTSection Where SectionNameC='" & G_objService.SB_MyTrim(strSention).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "部门信息不存在"
                    Continue For
                End If
                strSentionNo = oSet.Rows(0).Item("SectionNo")
            End If

            ' The origin must be a known city name. Only its existence is checked, and no code is
            ' kept.
            Dim strFromCity As String = G_objService.SB_MyTrim(dr.Item("FromCity"))
            If strFromCity = "" Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "请指定始发站点"
                Continue For
            Else
                strSQL = "Select CityNameC from MTCity Where CityNameC='" & G_objService.SB_MyTrim(strFromCity).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "始发站点不存在"
                    Continue For
                End If
            End If
            Dim strDesCity As String = G_objService.SB_MyTrim(dr.Item("DesCity"))
            If strDesCity = "" Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "请指定目的站点"
                Continue For
            Else
                ' The destination is accepted as either a city or an area name. The area table is
                ' queried only when no city matches.
                strSQL = "Select CityNameC from MTCity Where CityNameC='" & G_objService.SB_MyTrim(strDesCity).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    strSQL = "select AreaNameC from MTArea where AreaNameC='" & G_objService.SB_MyTrim(strDesCity).Replace("'", "''") & "'"
                    oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                    If oSet.Rows.Count = 0 Then
                        Dim drt As DataRow = dt.NewRow()
                        dt.Rows.Add(drt)
                        For Each oDC As DataColumn In dataSource.Columns
                            drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                        Next
                        drt.Item("errMsg") = "目的站点不存在"
                        Continue For

                    End If
                End If
            End If

            Dim strLinerNo As String = G_objService.SB_MyTrim(dr.Item("LinerNo"))
            Dim strLinerNoNo As String = ""
            If strLinerNo = "" Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "请指定线路信息"
                Continue For
            Else
                ' A missing line is not an error: a new MTLiner with class 2 is created under a
                ' generated number and used. This happens before the fee-name and later checks, so
                ' the line stays saved even if the same row is then rejected.
                strSQL = "Select LinerNo From MTLiner Where ClassNo=2 And  ValidFlag=1 And LinerNameC='" & G_objService.SB_MyTrim(strLinerNo).Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim oLiner As New MTLiner
                    oLiner.SetService(Me.G_objService)
                    oLiner.LinerNo = G_objService.FL_GenerateFlowNo(1322, "")
                    oLiner.LinerNameC = strLinerNo
                    oLiner.LinerNameE = strLinerNo
                    oLiner.ValidFlag = 1
                    oLiner.DeleteFlag = 1
                    oLiner.MakingDate = Now()
                    oLiner.MakingPersonNo = G_objService.LG_GetParaStr(101)
                    oLiner.ClassNo = 2
                    oLiner.LinerType = 1
                    oLiner.SaveToDB()
                    strLinerNoNo = oLiner.LinerNo

                Else
                    strLinerNoNo = oSet.Rows(0).Item("LinerNo")
                End If
            End If

            Dim strFeeType As String = G_objService.SB_MyTrim(dr.Item("FeeName"))
            Dim strFeeTypeNo As String = ""
            If strFeeType = "" Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "请指定费用名称信息"
                Continue For
            Else
                ' The fee type is matched by name among types with InnerType 2, taking one row if
                ' several match.
                strSQL = "Select top 1 FeeTypeNo From MTFeeType Where  InnerType=2 And  FeeTypeNameC='" & strFeeType.Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "线路费用名称信息"
                    Continue For
                End If
                strFeeTypeNo = oSet.Rows(0).Item("FeeTypeNo")

            End If

            Dim strProfitCenter As String = G_objService.SB_MyTrim(dr.Item("ProfitCenter"))
            Dim strProfitCenterNo As String = ""
            ' The profit center is optional and, when given, must exist by name.
            If strProfitCenter <> "" Then
                strSQL = "Select ProfitCenterNo From MTProfitCenter Where ProfitCenterNameC='" & strProfitCenter.Replace("'", "''") & "'"
                oSet = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                If oSet.Rows.Count = 0 Then
                    Dim drt As DataRow = dt.NewRow()
                    dt.Rows.Add(drt)
                    For Each oDC As DataColumn In dataSource.Columns
                        drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                    Next
                    drt.Item("errMsg") = "利润中心信息不存在"
                    Continue For
                End If
                strProfitCenterNo = oSet.Rows(0).Item("ProfitCenterNo")
            End If
            ' The row is rejected only when SB_MyVal of the order type is negative. The same value
            ' becomes the InnerType of a newly created group.
            If Me.G_objService.SB_MyVal(dr.Item("OrderType")) < 0 Then
                Dim drt As DataRow = dt.NewRow()
                dt.Rows.Add(drt)
                For Each oDC As DataColumn In dataSource.Columns
                    drt.Item(oDC.ColumnName) = dr.Item(oDC.ColumnName)
                Next
                drt.Item("errMsg") = "订单类型读取失败"
                Continue For
            End If

            Dim strFeeGroupNo As String = ""
            ' A fee group is identified by template name, line and customer together. The same
            ' name under another customer or line creates a separate group, while repeated rows
            ' with the same three values add fees to one group.
            strSQL = "Select FeeGroupNo from MTFeeGroup Where  FeeGroupNameC='" & strFeeFroupName.Replace("'", "''") & "' And LinerNo='" & strLinerNoNo.Replace("'", "''") & "' And CustomerNo='" & strCutomerNo.Replace("'", "''") & "'"
            oSet = Me.G_objService.DB_ExecSelectSQLTable(strSQL, False)
            If oSet.Rows.Count = 0 Then
                oMT.ClearData()
                ' The new group's AgentNo comes from the customer's first project, if it has one;
                ' otherwise it keeps the value ClearData left.
                Dim strProject As String = "Select Top 1 ProjectNo From MTProject Where ObjectNo='" & strCutomerNo.Replace("'", "''") & "'"
                Dim oDataTable As DataTable = G_objService.DB_ExecSelectSQLTable(strProject, False)
                If oDataTable.Rows.Count > 0 Then

                    oMT.AgentNo = oDataTable.Rows(0).Item("ProjectNo")
                End If
                ' "应收" maps to 1 and "应付" to 0. Any other text leaves CreditDebitType as cleared,
                ' and the fee line below applies the same mapping.
                If G_objService.SB_MyTrim(dr.Item("Cash")) = "应收" Then
                    oMT.CreditDebitType = 1
                ElseIf G_objService.SB_MyTrim(dr.Item("Cash")) = "应付" Then
                    oMT.CreditDebitType = 0
                End If
                oMT.FeeGroupNameC = strFeeFroupName
                oMT.LinerNo = strLinerNoNo
                oMT.CustomerNo = strCutomerNo
                oMT.MakingDate = Now()
                oMT.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oMT.DepartmentNo = strDepamentNo
                oMT.SectionNo = strSentionNo
                oMT.FeeGroupType = 3
                ' Group-level fields come from the row that first creates the group. Later rows
                ' that match an existing group do not change its order type, day count, branch or
                ' department.
                oMT.InnerType = Me.G_objService.SB_MyVal(dr.Item("OrderType"))
                oMT.SubLevel = Me.G_objService.SB_MyVal(dr.Item("DayNum"))
                oMT.SaveToDB()
                strFeeGroupNo = oMT.FeeGroupNo
            Else

                strFeeGroupNo = oSet.Rows(0).Item("FeeGroupNo")
            End If

            ' One fee record is saved for each accepted row, linked to the group found or created
            ' above.
            oTsInPutFee.ClearData(False)
            oTsInPutFee.FeeGroupNo = strFeeGroupNo
            oTsInPutFee.FeeTypeNo = strFeeTypeNo
            If G_objService.SB_MyTrim(dr.Item("Cash")) = "应收" Then
                oTsInPutFee.CreditDebitType = 1
            ElseIf G_objService.SB_MyTrim(dr.Item("Cash")) = "应付" Then
                oTsInPutFee.CreditDebitType = 0
            End If
            oTsInPutFee.ProfitCenterNo = strProfitCenterNo
            oTsInPutFee.DefObjectNo = strCutomerNo
            oTsInPutFee.StkFromDayCount = Me.G_objService.SB_MyVal(dr.Item("TheScopeS"))
            ' An upper bound read as 0 is treated as open-ended: a row with a range of 10 to 0 is
            ' saved as 10 to 99999.
            If Me.G_objService.SB_MyVal(dr.Item("TheScopeE")) = 0 Then
                oTsInPutFee.StkToDayCount = 99999
            Else
                oTsInPutFee.StkToDayCount = Me.G_objService.SB_MyVal(dr.Item("TheScopeE"))
            End If
            oTsInPutFee.UnitPrice = Me.G_objService.SB_MyVal(dr.Item("UnitPrice"))
            ' Three quantity-type texts each set the pair of unit codes. Any other text leaves
            ' both codes as ClearData set them.
            If G_objService.SB_MyTrim(dr.Item("NumType")) = "托单重量(公斤)" Then
                oTsInPutFee.UnitType = 0
                oTsInPutFee.UnitType1 = 3
            ElseIf G_objService.SB_MyTrim(dr.Item("NumType")) = "托单重量(吨)" Then
                oTsInPutFee.UnitType = 13
                oTsInPutFee.UnitType1 = 4
            ElseIf G_objService.SB_MyTrim(dr.Item("NumType")) = "固定数量(1)" Then
                oTsInPutFee.UnitType = 3
                oTsInPutFee.UnitType1 = 0
            End If
            oTsInPutFee.CarType = Me.G_objService.SB_MyVal(dr.Item("CarType"))
            ' The fee's department is always the fixed code "SGL", whatever the department column
            ' holds.
            oTsInPutFee.DepartmentNo = "SGL"
            oTsInPutFee.MinFee = Me.G_objService.SB_MyVal(dr.Item("MinMoney"))
            oTsInPutFee.SaveToDB()

        Next

        ' Only rejected rows are in dt, so it is empty when every row was imported.
        Return dt
    End Function
End Class
