''' <summary>
''' Builds an Excel statement for one check note and sends it to the browser as a download.
''' Page_Load reads the ltype and CheckNoteID request values and opens one of two .xls templates
''' under the application base folder as an NPOI workbook. It then passes that workbook to the sheet
''' builder that ltype selects. Each builder loads the check note and its customer, fills fixed
''' header cells, and runs a grouped SQL query over the note's account lines. It writes one sheet
''' row per result row from row index 5 and adds two footer rows with names, a date and running
''' totals. Page_Load then names the file after the cost center and the note's date range and writes
''' the workbook to the response.
''' </summary>
Public Class ExlSvcchecknote
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Check note ID parsed from the CheckNoteID request value. It is the key for LoadFromDB and,
    ''' converted implicitly to text, the filter value in the builders' SQL.
    ''' </summary>
    Public lCheckNote As Integer
    ''' <summary>
    ''' Layout selector from the ltype request value. 0 opens the first template and any other value
    ''' opens the second. Separately, 3 routes to BGImPortExcel and every other value to
    ''' ImPortExcel, so for example ltype 1 gets the second template filled by ImPortExcel.
    ''' </summary>
    Public ltype As Integer


    ''' <summary>
    ''' All of the export work runs during page load. If the chosen template is missing, OpenRead
    ''' throws before anything is written to the response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oFileStream As System.IO.FileStream
        '需要生成Excel的路径
        ltype = CInt(G_objService.SB_MyVal((Request("ltype"))))
        ' Only 0 selects the first template; 3 and every other value fall to the Else branch.
        If ltype = 0 Then
            ' The relative folder is appended with no separator added, so the path relies on
            ' ApplicationBase already ending in one.
            oFileStream = System.IO.File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString + "SysExclTemple\中泰对账单.xls")
        Else
            oFileStream = System.IO.File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString + "SysExclTemple\保供对账单.xls")
        End If
        ' Parses the whole template into memory. The builders edit this same workbook in place,
        ' and Page_Load later writes it to the response as is.
        Dim oWork = New NPOI.HSSF.UserModel.HSSFWorkbook(oFileStream)
        lCheckNote = CInt(G_objService.SB_MyVal(Request("CheckNoteID")))

        Dim objSvcCheckNote As New Tatium.AWFinMain.SvcCheckNote()
        objSvcCheckNote.SetService(G_objService)
        Dim sCheckNoteFlowCode As String = ""
        ' The note is loaded here for the download file name; each builder loads it again itself.
        ' If LoadFromDB returns False, sCheckNoteFlowCode keeps its empty default.
        If (objSvcCheckNote.LoadFromDB(lCheckNote)) Then
            sCheckNoteFlowCode = objSvcCheckNote.CheckNoteFlowCode
        End If
        '继续生成账单
        If ltype = 3 Then
            ' ltype 3 gives a per-vehicle layout with quantity, unit price and amount columns.
            BGImPortExcel(lCheckNote, oWork)
        Else
            ' Every other ltype gives a per-order layout with weight, freight, non-freight and
            ' total columns.
            ImPortExcel(lCheckNote, oWork)
        End If
        '继续生成账单
        Dim sFileName As String = G_objService.MT_GetFieldContent(AWSysBase.SysConst.MaintainTypeConstants.CostCenter, objSvcCheckNote.CheckObjectNo) & "(" & Format(objSvcCheckNote.CheckFromDate, "yyMMdd") & "-" & Format(objSvcCheckNote.CheckToDate, "yyMMdd") & ")-运输.xls"
        If oWork Is Nothing Then
        Else
            ' Response.End stops the page by raising ThreadAbortException. The When filter lets
            ' that exception pass, so only other failures reach the logging line.
            Try
                ' Clears anything already buffered, including alert scripts a builder may have
                ' written, so the body holds only the workbook bytes.
                Response.Clear()
                Response.ContentType = "application/x-excel"
                ' This encoding affects text written through Response.Write. The workbook goes to
                ' OutputStream as binary bytes.
                Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
                ' The name is cost-center text, then the from and to dates as yyMMdd in
                ' parentheses, then a fixed suffix. It is URL-encoded as UTF-8 so non-ASCII
                ' characters survive in the header; UrlEncode turns spaces into plus signs.
                Response.AddHeader("Content-Disposition", "attachment;filename=" + System.Web.HttpUtility.UrlEncode(sFileName, System.Text.Encoding.UTF8))
                ' Serialises the edited workbook in .xls format straight into the response stream.
                oWork.Write(Response.OutputStream)
                ' Ends the request after a successful write, so none of the lines below run on
                ' that path.
                Response.End()
            Catch q As System.Exception When Not TypeOf q Is System.Threading.ThreadAbortException
                ' Logs only the message. The exception is swallowed and execution continues below.
                G_objService.Sys_WriteDebug("ex", q.Message)
            End Try
            oWork = Nothing
            ' Reached only after a caught write error, because a successful Response.End aborts
            ' first. The script closes the browser window that opened the export.
            Response.Write("<script>window.close();</script>")

        End If
    End Sub

    ''' <summary>
    ''' 对账单
    ''' </summary>
    ''' <param name="lcheckNoteID"></param>
    ''' <param name="oWork"></param>
    ''' <remarks></remarks>
    Private Sub ImPortExcel(ByVal lcheckNoteID As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Fills the first sheet of the template. Rows 1, 2 and 3 must already exist in the
        ' template: GetRow returns null for an absent row, and the header writes below would then
        ' throw.
        Dim sItem As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(0)
        Dim iRow As NPOI.SS.UserModel.IRow

        '头部的样式
        Dim Style As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Font As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        Style.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleTitle As NPOI.SS.UserModel.ICellStyle
        Dim fontTitle As NPOI.SS.UserModel.IFont
        styleTitle = oWork.CreateCellStyle
        fontTitle = oWork.CreateFont
        styleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTitle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTitle.WrapText = True
        styleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        fontTitle.Boldweight = Short.MaxValue
        ' FontHeight is measured in twentieths of a point, so 10 * 20 = 200 gives a 10-point font.
        fontTitle.FontHeight = 10 * 20
        fontTitle.FontName = "Arial"
        styleTitle.SetFont(fontTitle)


        '业务内容单元格样式
        Dim style2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim font2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        style2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style2.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style2.WrapText = True


        font2.Boldweight = Short.MaxValue
        ' Same 10-point Arial as the title font. style2 and style3 both use font2, so text and
        ' number cells look alike.
        font2.FontHeight = 10 * 20
        font2.FontName = "Arial"
        style2.SetFont(font2)

        '业务内容金额样式
        Dim style3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        ' style3 adds the built-in 0.00 format to the style2 look, so a numeric cell holding 12.5
        ' displays as 12.50.
        style3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        style3.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style3.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style3.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style3.WrapText = True

        style3.SetFont(font2)

        ' style14 carries only the 0.00 format, with no borders or font, and is used for the
        ' totals in the footer rows.
        Dim style14 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style14.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        '对账单
        Dim objSvcCheckNote As New Tatium.AWFinMain.SvcCheckNote()
        objSvcCheckNote.SetService(G_objService)
        ' The note header supplies ChkCdtDbtType for the notes subquery and the people and date
        ' for the footer. On failure an alert script is written and the method carries on.
        If (objSvcCheckNote.LoadFromDB(lcheckNoteID) = False) Then
            Response.Write("<script>alert('未找到对账单！');</script>")

        End If
        Dim objObject As New AWSvcMain.MTObject
        objObject.SetService(G_objService)

        ' Customer master record for the note's CheckObjectNo; its ObjectNameC goes into the
        ' header.
        If (objObject.LoadFromDB(objSvcCheckNote.CheckObjectNo) = False) Then
            Response.Write("<script>alert('未找到对账抬头客户！');</script>")
        End If
        ' Row indices are zero-based, so 1 and 2 are the second and third sheet rows. Column index
        ' 13 is column N in Excel lettering.
        iRow = sItem.GetRow(1)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)
        iRow = sItem.GetRow(2)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)

        iRow = sItem.GetRow(3)
        iRow.CreateCell(1).SetCellValue(objSvcCheckNote.CheckNoteFlowCode)
        ' Left keeps at most the first 50 characters of the note; a shorter note is kept whole.
        iRow.CreateCell(13).SetCellValue(Left(objSvcCheckNote.CheckNote, 50))

        Dim ssql As String = ""
        ' The query returns 16 columns, one row per order bill. They are: order and sub-order
        ' codes, slash-joined car plates, formatted shipping date, load and destination area
        ' names, shipper and consignee address names, consignee, slash-joined material names and
        ' style numbers, weight, freight sum, non-freight sum, total sum and slash-joined account
        ' notes. The Item(0) to Item(15) reads below depend on this order.
        ssql = ssql + vbCrLf + "  SELECT SVCORDERBILL.ORDERBILLCODE,SubOrderBillCode,"
        ' The subquery prepends '/' to each value, so plates A1 and B2 give '/A1/B2'. CONVERT caps
        ' the result at 500 characters, and STUFF deletes the first character to leave 'A1/B2'.
        ' With no matches the result is NULL, which becomes an empty cell.
        ssql = ssql + vbCrLf + " STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + TRKCARBILL.CARCODE FROM   TRKTRANSBILL INNER JOIN TRKCARBILL ON TRKCARBILL.TRKCARBILLID=TRKTRANSBILL.TRKCARBILLID WHERE TRKTRANSBILL.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, ''),"
        ssql = ssql + vbCrLf + " DBO.FUN_FORMATTIME(SVCORDERCUSTOMER.FIXSHIPPINGDATE),LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.ADDRESSNAME,CONSIGNEENO.ADDRESSNAME,"
        ssql = ssql + vbCrLf + "    SVCORDERSHIPPER.CONSIGNEE,STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + A1.MATERIALNAMEC FROM   TRKCARGOITEM "
        ssql = ssql + vbCrLf + " LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, ''),"
        ssql = ssql + vbCrLf + "  STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + CargoItemStyleNo FROM   TRKCARGOITEM LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, '')"
        ssql = ssql + vbCrLf + " ,SVCORDERQUANTITY.WEIGHTCOUNT, "
        ' Splits each order's account amounts by fee type. Lines whose subject code equals the
        ' freight code go to the first sum. Everything else goes to the second, including lines
        ' with no fee type, since ISNULL turns a missing code into ''. The third sum is the total,
        ' so freight 300 plus a 50 fee gives 300, 50 and 350.
        ssql = ssql + vbCrLf + " SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN 0 ELSE SVCACCOUNT.TOTALFEEAMOUNT END),SUM(SVCACCOUNT.TOTALFEEAMOUNT) "
        ' ChkCdtDbtType is concatenated into the text as a literal. Notes come from every account
        ' of the order on that credit/debit side, not only the accounts listed in this note.
        ssql = ssql + vbCrLf + " ,STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + AccountNote FROM   SvcAccount WHERE CreditDebitType=" & objSvcCheckNote.ChkCdtDbtType & " and SVCACCOUNT.OrderBillID=SvcOrderBill.OrderBillID FOR XML PATH(''))), 1, 1, '')"
        ' Starting from the note's detail lines limits the sums to accounts linked to this note.
        ' The inner joins also drop accounts whose order has no customer, port, quantity or
        ' shipper record.
        ssql = ssql + vbCrLf + " FROM SVCCHECKNOTE INNER JOIN SVCCHECKNOTEDETAIL ON SVCCHECKNOTE.CHECKNOTEID=SVCCHECKNOTEDETAIL.CHECKNOTEID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCACCOUNT  ON SVCACCOUNT.ACCOUNTID=SVCCHECKNOTEDETAIL.ACCOUNTID "
        ssql = ssql + vbCrLf + " LEFT JOIN MTFEETYPE ON SVCACCOUNT.FEETYPENO=MTFEETYPE.FEETYPENO "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERBILL ON SVCORDERBILL.ORDERBILLID=SVCACCOUNT.ORDERBILLID  "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERCUSTOMER ON SVCORDERBILL.ORDERCUSTOMERID=SVCORDERCUSTOMER.ORDERCUSTOMERID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERPORT  ON SVCORDERBILL.ORDERPORTID=SVCORDERPORT.ORDERPORTID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERQUANTITY ON SVCORDERQUANTITY.ORDERQUANTITYID=SVCORDERBILL.ORDERQUANTITYID "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS LOADINGCNO ON SVCORDERPORT.LoadAreaNo=LOADINGCNO.areano "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS DELIVERYCNO ON SVCORDERPORT.DestAreaNo=DELIVERYCNO.areano "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERSHIPPER ON SVCORDERBILL.ORDERSHIPPERID=SVCORDERSHIPPER.ORDERSHIPPERID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS SHIPPERNO ON SVCORDERSHIPPER.SHIPPERNO=SHIPPERNO.OBJADDRESSID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS CONSIGNEENO ON SVCORDERSHIPPER.CONSIGNEENO=CONSIGNEENO.OBJADDRESSID WHERE 1=1  AND SVCACCOUNT.HBILLID<0  "

        ' Page_Load passes an Integer; it reaches this String parameter through implicit
        ' conversion and is inserted as its decimal digits.
        ssql = ssql & vbCrLf & " AND SVCCHECKNOTEDETAIL.CHECKNOTEID=" & lcheckNoteID & ""
        ' ORDERBILLID in the grouping keeps one row per order. The other keys are listed because
        ' the SELECT uses them, so any change to the SELECT list needs a matching change here.
        ssql = ssql + vbCrLf + " GROUP BY SHIPPERNO.ADDRESSNAME,SvcOrderBill.SubOrderBillCode,CONSIGNEENO.ADDRESSNAME,SVCORDERQUANTITY.WEIGHTCOUNT,SVCORDERBILL.ORDERBILLID,SVCORDERBILL.ORDERBILLCODE,DBO.FUN_FORMATTIME(SVCORDERCUSTOMER.FIXSHIPPINGDATE),LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.OTHERNOTE,CONSIGNEENO.OTHERNOTE,SVCORDERSHIPPER.CONSIGNEE"

        ' Sorting uses the text that FUN_FORMATTIME returns, so row order follows that string
        ' form.
        ssql = ssql + vbCrLf + " order by DBO.FUN_FORMATTIME(SVCORDERCUSTOMER.FIXSHIPPINGDATE)"
        ' Result columns are read by position, so they must stay aligned with the SELECT list
        ' above.
        Dim orderTable = G_objService.DB_ExecSelectSQLTable(ssql, False)

        ' New Decimal(3) {} creates four zeroed slots, indices 0 to 3: weight, freight,
        ' non-freight and total.
        Dim amount As Decimal() = New Decimal(3) {}

        ' With no rows the loop is skipped, every total stays 0, and the footer lands directly at
        ' row index 5.
        If orderTable.Rows.Count > 0 Then
            '循环生成订单，

            For i As Integer = 0 To orderTable.Rows.Count - 1

                ' Data starts at row index 5, the sixth sheet row; result row i goes to sheet row
                ' i + 5.
                iRow = sItem.CreateRow(i + 5)

                Dim cell As NPOI.SS.UserModel.ICell


                '根据数据的列数，以及需要填充的位置填充数据。
                '订单编号
                cell = Nothing
                cell = iRow.CreateCell(0)
                cell.SetCellValue(orderTable.Rows(i).Item(0).ToString)
                cell.CellStyle = style2

                '子订单编号
                cell = Nothing
                cell = iRow.CreateCell(1)
                cell.SetCellValue(orderTable.Rows(i).Item(1).ToString)
                cell.CellStyle = style2
                '车牌号
                cell = Nothing
                cell = iRow.CreateCell(2)
                cell.SetCellValue(orderTable.Rows(i).Item(2).ToString)
                cell.CellStyle = style2

                '发货日期
                cell = Nothing
                cell = iRow.CreateCell(3)
                cell.SetCellValue(orderTable.Rows(i).Item(3).ToString)
                cell.CellStyle = style2

                '起运地
                cell = Nothing
                cell = iRow.CreateCell(4)
                cell.SetCellValue(orderTable.Rows(i).Item(4).ToString)
                cell.CellStyle = style2

                '目的地
                cell = Nothing
                cell = iRow.CreateCell(5)
                cell.SetCellValue(orderTable.Rows(i).Item(5).ToString)
                cell.CellStyle = style2

                '发货人
                cell = Nothing
                cell = iRow.CreateCell(6)
                cell.SetCellValue(orderTable.Rows(i).Item(6).ToString)
                cell.CellStyle = style2

                '收货人
                cell = Nothing
                cell = iRow.CreateCell(7)
                cell.SetCellValue(orderTable.Rows(i).Item(7).ToString)
                cell.CellStyle = style2

                '收货客户
                cell = Nothing
                cell = iRow.CreateCell(8)
                cell.SetCellValue(orderTable.Rows(i).Item(8).ToString)
                cell.CellStyle = style2

                '物料名称
                cell = Nothing
                cell = iRow.CreateCell(9)
                cell.SetCellValue(orderTable.Rows(i).Item(9).ToString)
                cell.CellStyle = style2

                '货物款号
                cell = Nothing
                cell = iRow.CreateCell(10)
                cell.SetCellValue(orderTable.Rows(i).Item(10).ToString)
                cell.CellStyle = style2

                '重量
                cell = Nothing
                cell = iRow.CreateCell(11)
                ' Val parses the leading number of the text and returns a Double. A NULL weight
                ' becomes an empty string, which Val reads as 0, so it adds nothing to the total.
                cell.SetCellValue(Val(orderTable.Rows(i).Item(11).ToString))
                cell.CellStyle = style3
                ' Each numeric column is parsed again for its running total, and the Double result
                ' is converted to Decimal implicitly.
                amount(0) += Val(orderTable.Rows(i).Item(11).ToString)


                '运费
                cell = Nothing
                cell = iRow.CreateCell(12)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(12).ToString))
                cell.CellStyle = style3
                amount(1) += Val(orderTable.Rows(i).Item(12).ToString)

                '代垫费
                cell = Nothing
                cell = iRow.CreateCell(13)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(13).ToString))
                cell.CellStyle = style3
                amount(2) += Val(orderTable.Rows(i).Item(13).ToString)


                '总费用
                cell = Nothing
                cell = iRow.CreateCell(14)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(14).ToString))
                cell.CellStyle = style3
                amount(3) += Val(orderTable.Rows(i).Item(14).ToString)


                cell = Nothing
                cell = iRow.CreateCell(15)
                ' The last column holds the slash-joined account notes, written as text with the
                ' plain text style.
                cell.SetCellValue(orderTable.Rows(i).Item(15).ToString)
                cell.CellStyle = style2
            Next

        End If

        ' The footer follows the last data row. With 3 result rows, data fills indices 5 to 7,
        ' this row is index 8 and the date row is index 9.
        iRow = sItem.CreateRow(orderTable.Rows.Count + 5)

        Dim cell21 As NPOI.SS.UserModel.ICell = Nothing

        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("制单人")

        ' One employee object serves for both maker and reviewer. A failed load only leaves that
        ' name cell unset.
        Dim mtemplployee = New Tatium.AWSysPrevlige.MTEmployee
        mtemplployee.SetService(G_objService)
        If mtemplployee.LoadFromDB(objSvcCheckNote.MakingPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(1)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(3)
        cell21.SetCellValue("审核人")
        ' The same object is reloaded with the reviewer's number; the maker's name is already in
        ' cell 1, so the reload does not affect it.
        If mtemplployee.LoadFromDB(objSvcCheckNote.CheckOverPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(4)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(11)
        cell21.SetCellValue("运费合计")
        cell21 = Nothing
        cell21 = iRow.CreateCell(12)
        ' The freight total in amount(1) goes to column 12; the non-freight total in amount(2)
        ' goes to column 14 below.
        cell21.SetCellValue(amount(1))
        cell21.CellStyle = style14

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("代垫费合计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        cell21.SetCellValue(amount(2))
        cell21.CellStyle = style14

        ' The second footer row sits one below the first, at Rows.Count + 6.
        iRow = sItem.CreateRow(orderTable.Rows.Count + 6)


        cell21 = Nothing
        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("账单日期")

        cell21 = Nothing
        cell21 = iRow.CreateCell(1)
        ' MakingDate is written as yyyy-MM-dd text, so the cell holds a string, not an Excel date.
        cell21.SetCellValue(objSvcCheckNote.MakingDate.ToString("yyyy-MM-dd"))

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("费用总计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        ' The grand total is amount(3), the sum of each order's total column, which equals freight
        ' plus non-freight.
        cell21.SetCellValue(amount(3))
        cell21.CellStyle = style14


    End Sub

    ''' <summary>
    ''' 保供 对账单
    ''' </summary>
    ''' <param name="lcheckNoteID"></param>
    ''' <param name="oWork"></param>
    ''' <remarks></remarks>
    Private Sub BGImPortExcel(ByVal lcheckNoteID As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        ' Uses the same styles, header cells and footer as ImPortExcel but a different query and
        ' column map. Template rows 1 to 3 must exist here too.
        Dim sItem As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(0)
        Dim iRow As NPOI.SS.UserModel.IRow

        '头部的样式
        Dim Style As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Font As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        Style.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleTitle As NPOI.SS.UserModel.ICellStyle
        Dim fontTitle As NPOI.SS.UserModel.IFont
        styleTitle = oWork.CreateCellStyle
        fontTitle = oWork.CreateFont
        styleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTitle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTitle.WrapText = True
        styleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        fontTitle.Boldweight = Short.MaxValue
        fontTitle.FontHeight = 10 * 20
        fontTitle.FontName = "Arial"
        styleTitle.SetFont(fontTitle)


        '业务内容单元格样式
        Dim style2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim font2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        style2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style2.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style2.WrapText = True


        font2.Boldweight = Short.MaxValue
        font2.FontHeight = 10 * 20
        font2.FontName = "Arial"
        style2.SetFont(font2)

        '业务内容金额样式
        Dim style3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        style3.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style3.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style3.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style3.WrapText = True

        style3.SetFont(font2)

        Dim style14 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style14.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        '对账单
        Dim objSvcCheckNote As New Tatium.AWFinMain.SvcCheckNote()
        objSvcCheckNote.SetService(G_objService)
        If (objSvcCheckNote.LoadFromDB(lcheckNoteID) = False) Then
            Response.Write("<script>alert('未找到对账单！');</script>")

        End If
        Dim objObject As New AWSvcMain.MTObject
        objObject.SetService(G_objService)

        If (objObject.LoadFromDB(objSvcCheckNote.CheckObjectNo) = False) Then
            Response.Write("<script>alert('未找到对账抬头客户！');</script>")
        End If
        iRow = sItem.GetRow(1)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)
        iRow = sItem.GetRow(2)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)

        iRow = sItem.GetRow(3)
        iRow.CreateCell(1).SetCellValue(objSvcCheckNote.CheckNoteFlowCode)
        iRow.CreateCell(13).SetCellValue(Left(objSvcCheckNote.CheckNote, 50))

        Dim ssql As String = ""
        ' The query returns 18 columns: order code, vessel code, car plate, seal code, actual
        ' arrival date, load and destination area, shipper and consignee address, consignee,
        ' materials, style numbers, summed Unit, freight sum, non-freight sum, UnitPrice, summed
        ' Unit times UnitPrice, and notes. The Item(0) to Item(17) reads follow this order.
        ssql = ssql + vbCrLf + "   SELECT SVCORDERBILL.ORDERBILLCODE,SvcOrderBill.VessleCode,"
        ssql = ssql + vbCrLf + "    TrkCarBill.CarCode,TrkCarBill.CarSealCode,"

        ssql = ssql + vbCrLf + "  TrkCarBill.CarActArrDate,LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.ADDRESSNAME,CONSIGNEENO.ADDRESSNAME,"
        ' DISTINCT drops repeated values before joining, so cargo items X, X and Y give two
        ' entries rather than three. The query does not fix the order of those entries.
        ssql = ssql + vbCrLf + "     SVCORDERSHIPPER.CONSIGNEE,STUFF(CONVERT(VARCHAR(500), ( SELECT distinct '/' + A1.MATERIALNAMEC FROM   TRKCARGOITEM "
        ssql = ssql + vbCrLf + "  LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, ''),"
        ssql = ssql + vbCrLf + "   STUFF(CONVERT(VARCHAR(500), ( SELECT  distinct '/' + CargoItemStyleNo FROM   TRKCARGOITEM LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, '')"

        ssql = ssql + vbCrLf + "  ,sum(SvcAccount.Unit),"
        ssql = ssql + vbCrLf + "  SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),"
        ssql = ssql + vbCrLf + "  SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN 0 ELSE SVCACCOUNT.TOTALFEEAMOUNT END),"
        ssql = ssql + vbCrLf + "  SvcAccount.UnitPrice"
        ' yfmonty is the row's summed Unit times its UnitPrice. UnitPrice is in the GROUP BY, so
        ' each row has one price; units 2 and 3.5 at price 40 give 5.5 * 40 = 220.
        ssql = ssql + vbCrLf + "  ,sum(SvcAccount.Unit)*SvcAccount.UnitPrice yfmonty"
        ssql = ssql + vbCrLf + " ,STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + AccountNote FROM   SvcAccount WHERE CreditDebitType=" & objSvcCheckNote.ChkCdtDbtType & " and SVCACCOUNT.OrderBillID=SvcOrderBill.OrderBillID FOR XML PATH(''))), 1, 1, '')"
        ssql = ssql + vbCrLf + " FROM SVCCHECKNOTE INNER JOIN SVCCHECKNOTEDETAIL ON SVCCHECKNOTE.CHECKNOTEID=SVCCHECKNOTEDETAIL.CHECKNOTEID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCACCOUNT  ON SVCACCOUNT.ACCOUNTID=SVCCHECKNOTEDETAIL.ACCOUNTID "
        ' The inner join keeps only accounts that have SvcOrderFee rows. The left join keeps fee
        ' rows that have no matching car bill and leaves their car columns NULL, which become
        ' empty cells.
        ssql = ssql + vbCrLf + "   Inner join SvcOrderFee on SvcAccount.AccountID =SvcOrderFee.AccountID"
        ssql = ssql + vbCrLf + "  left join TrkCarBill on SvcOrderFee.TrkCarBillID =TrkCarBill.TrkCarBillID"
        ssql = ssql + vbCrLf + " LEFT JOIN MTFEETYPE ON SVCACCOUNT.FEETYPENO=MTFEETYPE.FEETYPENO "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERBILL ON SVCORDERBILL.ORDERBILLID=SVCACCOUNT.ORDERBILLID  "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERCUSTOMER ON SVCORDERBILL.ORDERCUSTOMERID=SVCORDERCUSTOMER.ORDERCUSTOMERID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERPORT  ON SVCORDERBILL.ORDERPORTID=SVCORDERPORT.ORDERPORTID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERQUANTITY ON SVCORDERQUANTITY.ORDERQUANTITYID=SVCORDERBILL.ORDERQUANTITYID "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS LOADINGCNO ON SVCORDERPORT.LoadAreaNo=LOADINGCNO.areano "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS DELIVERYCNO ON SVCORDERPORT.DestAreaNo=DELIVERYCNO.areano "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERSHIPPER ON SVCORDERBILL.ORDERSHIPPERID=SVCORDERSHIPPER.ORDERSHIPPERID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS SHIPPERNO ON SVCORDERSHIPPER.SHIPPERNO=SHIPPERNO.OBJADDRESSID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS CONSIGNEENO ON SVCORDERSHIPPER.CONSIGNEENO=CONSIGNEENO.OBJADDRESSID WHERE 1=1  AND SVCACCOUNT.HBILLID<0  "

        ssql = ssql & vbCrLf & " AND SVCCHECKNOTEDETAIL.CHECKNOTEID=" & lcheckNoteID & ""
        ' Grouping by car code, arrival date, seal code and unit price as well as the order lets
        ' one order span several rows, one per vehicle and price. The per-order subqueries for
        ' materials, style numbers and notes repeat on each of those rows.
        ssql = ssql + vbCrLf + " GROUP BY TrkCarBill.CarCode,TrkCarBill.CarActArrDate,TrkCarBill.CarSealCode,SHIPPERNO.ADDRESSNAME,SvcOrderBill.VessleCode,CONSIGNEENO.ADDRESSNAME,SVCORDERQUANTITY.WEIGHTCOUNT,SVCORDERBILL.ORDERBILLID,SVCORDERBILL.ORDERBILLCODE,LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.OTHERNOTE,CONSIGNEENO.OTHERNOTE,SVCORDERSHIPPER.CONSIGNEE,SVCACCOUNT.UnitPrice"

        ' Rows sort by actual arrival time, and SQL Server places NULL arrival dates first in
        ' ascending order.
        ssql = ssql + vbCrLf + " order by TrkCarBill.CarActArrDate"
        Dim orderTable = G_objService.DB_ExecSelectSQLTable(ssql, False)

        ' The slots hold quantity, freight, non-freight and amount, indices 0 to 3.
        Dim amount As Decimal() = New Decimal(3) {}

        If orderTable.Rows.Count > 0 Then
            '循环生成订单，

            For i As Integer = 0 To orderTable.Rows.Count - 1

                ' Data starts at row index 5, as in ImPortExcel.
                iRow = sItem.CreateRow(i + 5)

                Dim cell As NPOI.SS.UserModel.ICell


                '根据数据的列数，以及需要填充的位置填充数据。
                '订单编号
                cell = Nothing
                cell = iRow.CreateCell(0)
                cell.SetCellValue(orderTable.Rows(i).Item(0).ToString)
                cell.CellStyle = style2

                '船名
                cell = Nothing
                cell = iRow.CreateCell(1)
                cell.SetCellValue(orderTable.Rows(i).Item(1).ToString)
                cell.CellStyle = style2
                '车牌号
                cell = Nothing
                cell = iRow.CreateCell(2)
                cell.SetCellValue(orderTable.Rows(i).Item(2).ToString)
                cell.CellStyle = style2

                '封条号
                cell = Nothing
                cell = iRow.CreateCell(3)
                cell.SetCellValue(orderTable.Rows(i).Item(3).ToString)
                cell.CellStyle = style2


                '到达日期
                cell = Nothing
                ' The arrival date is written with ToString, so its text follows the server's
                ' current culture date format; a NULL gives an empty cell.
                cell = iRow.CreateCell(4)
                cell.SetCellValue(orderTable.Rows(i).Item(4).ToString)
                cell.CellStyle = style2

                '起运地
                cell = Nothing
                cell = iRow.CreateCell(5)
                cell.SetCellValue(orderTable.Rows(i).Item(5).ToString)
                cell.CellStyle = style2

                '目的地
                cell = Nothing
                cell = iRow.CreateCell(6)
                cell.SetCellValue(orderTable.Rows(i).Item(6).ToString)
                cell.CellStyle = style2

                '发货人
                cell = Nothing
                cell = iRow.CreateCell(7)
                cell.SetCellValue(orderTable.Rows(i).Item(7).ToString)
                cell.CellStyle = style2

                '收货人
                cell = Nothing
                cell = iRow.CreateCell(8)
                cell.SetCellValue(orderTable.Rows(i).Item(8).ToString)
                cell.CellStyle = style2

                '收货客户
                cell = Nothing
                cell = iRow.CreateCell(9)
                cell.SetCellValue(orderTable.Rows(i).Item(9).ToString)
                cell.CellStyle = style2

                '物料名称
                cell = Nothing
                cell = iRow.CreateCell(10)
                cell.SetCellValue(orderTable.Rows(i).Item(10).ToString)
                cell.CellStyle = style2

                '货物款号
                cell = Nothing
                cell = iRow.CreateCell(11)
                cell.SetCellValue(orderTable.Rows(i).Item(11).ToString)
                cell.CellStyle = style2

                '数量
                cell = Nothing
                cell = iRow.CreateCell(12)
                ' The summed Unit is parsed with Val and shown with two decimals; it also
                ' accumulates in amount(0).
                cell.SetCellValue(Val(orderTable.Rows(i).Item(12).ToString))
                cell.CellStyle = style3
                amount(0) += Val(orderTable.Rows(i).Item(12).ToString)
                '运费
                cell = Nothing
                cell = iRow.CreateCell(13)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(13).ToString))
                cell.CellStyle = style3
                amount(1) += Val(orderTable.Rows(i).Item(13).ToString)


                '代垫费
                cell = Nothing
                cell = iRow.CreateCell(14)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(14).ToString))
                cell.CellStyle = style3
                amount(2) += Val(orderTable.Rows(i).Item(14).ToString)

                '单价
                cell = Nothing
                cell = iRow.CreateCell(15)
                ' Unit price and amount are written as their database text rather than as numbers,
                ' so these cells hold strings.
                cell.SetCellValue(orderTable.Rows(i).Item(15).ToString)
                cell.CellStyle = style3
                '金额
                cell = Nothing
                cell = iRow.CreateCell(16)
                cell.SetCellValue(orderTable.Rows(i).Item(16).ToString)
                cell.CellStyle = style3
                ' Val still parses the amount text into amount(3). The footer's grand total is
                ' therefore the sum of quantity times price, not freight plus non-freight as in
                ' ImPortExcel.
                amount(3) += Val(orderTable.Rows(i).Item(16).ToString)


                cell = Nothing
                cell = iRow.CreateCell(17)
                ' Column 17 holds the slash-joined account notes.
                cell.SetCellValue(orderTable.Rows(i).Item(17).ToString)
                cell.CellStyle = style2
            Next

        End If

        ' The footer uses the same fixed columns as ImPortExcel: labels and totals in columns 11
        ' to 14, with the freight total in amount(1) and the non-freight total in amount(2).
        iRow = sItem.CreateRow(orderTable.Rows.Count + 5)

        Dim cell21 As NPOI.SS.UserModel.ICell = Nothing

        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("制单人")

        Dim mtemplployee = New Tatium.AWSysPrevlige.MTEmployee
        mtemplployee.SetService(G_objService)
        ' The maker's name goes in column 1 and the reviewer's in column 4; either stays empty
        ' when its load fails.
        If mtemplployee.LoadFromDB(objSvcCheckNote.MakingPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(1)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(3)
        cell21.SetCellValue("审核人")
        If mtemplployee.LoadFromDB(objSvcCheckNote.CheckOverPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(4)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(11)
        cell21.SetCellValue("运费合计")
        cell21 = Nothing
        cell21 = iRow.CreateCell(12)
        cell21.SetCellValue(amount(1))
        cell21.CellStyle = style14

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("代垫费合计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        cell21.SetCellValue(amount(2))
        cell21.CellStyle = style14

        iRow = sItem.CreateRow(orderTable.Rows.Count + 6)


        cell21 = Nothing
        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("账单日期")

        cell21 = Nothing
        cell21 = iRow.CreateCell(1)
        ' The bill date is written as yyyy-MM-dd text, the same as in ImPortExcel.
        cell21.SetCellValue(objSvcCheckNote.MakingDate.ToString("yyyy-MM-dd"))

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("费用总计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        ' The grand total holds the summed amount column; for example, rows of 220 and 180 give
        ' 400.
        cell21.SetCellValue(amount(3))
        cell21.CellStyle = style14


    End Sub

    ''' <summary>
    ''' Per-order variant that shows vessel code in place of sub-order code and car plates, giving
    ''' 15 columns; the data and totals otherwise work as in ImPortExcel. Rows 1 to 3 of the first
    ''' sheet must exist in the template.
    ''' </summary>
    Private Sub zfImPortExcel(ByVal lcheckNoteID As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim sItem As NPOI.SS.UserModel.ISheet = oWork.GetSheetAt(0)
        Dim iRow As NPOI.SS.UserModel.IRow

        '头部的样式
        Dim Style As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim Font As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        Style.BorderTop = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderBottom = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderLeft = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.BorderRight = NPOI.SS.UserModel.BorderStyle.DOTTED
        Style.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleTitle As NPOI.SS.UserModel.ICellStyle
        Dim fontTitle As NPOI.SS.UserModel.IFont
        styleTitle = oWork.CreateCellStyle
        fontTitle = oWork.CreateFont
        styleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTitle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTitle.WrapText = True
        styleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.MEDIUM
        styleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.MEDIUM

        fontTitle.Boldweight = Short.MaxValue
        fontTitle.FontHeight = 10 * 20
        fontTitle.FontName = "Arial"
        styleTitle.SetFont(fontTitle)


        '业务内容单元格样式
        Dim style2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        Dim font2 As NPOI.SS.UserModel.IFont = oWork.CreateFont()
        style2.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style2.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style2.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style2.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style2.WrapText = True


        font2.Boldweight = Short.MaxValue
        font2.FontHeight = 10 * 20
        font2.FontName = "Arial"
        style2.SetFont(font2)

        '业务内容金额样式
        Dim style3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        style3.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        style3.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        style3.BorderTop = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderBottom = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderLeft = NPOI.SS.UserModel.BorderStyle.THIN
        style3.BorderRight = NPOI.SS.UserModel.BorderStyle.THIN
        style3.WrapText = True

        style3.SetFont(font2)

        Dim style14 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle()
        style14.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        '对账单
        Dim objSvcCheckNote As New Tatium.AWFinMain.SvcCheckNote()
        objSvcCheckNote.SetService(G_objService)
        If (objSvcCheckNote.LoadFromDB(lcheckNoteID) = False) Then
            Response.Write("<script>alert('未找到对账单！');</script>")

        End If
        Dim objObject As New AWSvcMain.MTObject
        objObject.SetService(G_objService)

        If (objObject.LoadFromDB(objSvcCheckNote.CheckObjectNo) = False) Then
            Response.Write("<script>alert('未找到对账抬头客户！');</script>")
        End If
        iRow = sItem.GetRow(1)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)
        iRow = sItem.GetRow(2)
        iRow.CreateCell(13).SetCellValue(objObject.ObjectNameC)

        iRow = sItem.GetRow(3)
        iRow.CreateCell(1).SetCellValue(objSvcCheckNote.CheckNoteFlowCode)
        iRow.CreateCell(13).SetCellValue(Left(objSvcCheckNote.CheckNote, 50))

        Dim ssql As String = ""
        ' Column order is: order code, vessel code, formatted shipping date, the two area names,
        ' the two address names, consignee, materials, style numbers, weight, freight sum,
        ' non-freight sum, total and notes. The Item(0) to Item(14) reads follow this order.
        ssql = ssql + vbCrLf + "   SELECT SVCORDERBILL.ORDERBILLCODE,SvcOrderBill.VessleCode,"
        ssql = ssql + vbCrLf + " DBO.FUN_FORMATTIME(SVCORDERCUSTOMER.FIXSHIPPINGDATE),LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.ADDRESSNAME,CONSIGNEENO.ADDRESSNAME,"
        ssql = ssql + vbCrLf + "    SVCORDERSHIPPER.CONSIGNEE,STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + A1.MATERIALNAMEC FROM   TRKCARGOITEM "
        ssql = ssql + vbCrLf + " LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, ''),"
        ssql = ssql + vbCrLf + "  STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + CargoItemStyleNo FROM   TRKCARGOITEM LEFT JOIN MTMATERIAL AS A1  ON TRKCARGOITEM.TRKCARGONO=A1.MATERIALNO WHERE TRKCARGOITEM.ORDERBILLID=SVCORDERBILL.ORDERBILLID FOR XML PATH(''))), 1, 1, '')"
        ssql = ssql + vbCrLf + " ,SVCORDERQUANTITY.WEIGHTCOUNT, "
        ssql = ssql + vbCrLf + " SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN SVCACCOUNT.TOTALFEEAMOUNT ELSE 0 END),SUM(CASE WHEN isnull(MTFeeType.OPSubjectCode,'')='*运输服务*运费' THEN 0 ELSE SVCACCOUNT.TOTALFEEAMOUNT END),SUM(SVCACCOUNT.TOTALFEEAMOUNT) "
        ssql = ssql + vbCrLf + " ,STUFF(CONVERT(VARCHAR(500), ( SELECT '/' + AccountNote FROM   SvcAccount WHERE CreditDebitType=" & objSvcCheckNote.ChkCdtDbtType & " and SVCACCOUNT.OrderBillID=SvcOrderBill.OrderBillID FOR XML PATH(''))), 1, 1, '')"
        ssql = ssql + vbCrLf + " FROM SVCCHECKNOTE INNER JOIN SVCCHECKNOTEDETAIL ON SVCCHECKNOTE.CHECKNOTEID=SVCCHECKNOTEDETAIL.CHECKNOTEID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCACCOUNT  ON SVCACCOUNT.ACCOUNTID=SVCCHECKNOTEDETAIL.ACCOUNTID "
        ssql = ssql + vbCrLf + " LEFT JOIN MTFEETYPE ON SVCACCOUNT.FEETYPENO=MTFEETYPE.FEETYPENO "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERBILL ON SVCORDERBILL.ORDERBILLID=SVCACCOUNT.ORDERBILLID  "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERCUSTOMER ON SVCORDERBILL.ORDERCUSTOMERID=SVCORDERCUSTOMER.ORDERCUSTOMERID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERPORT  ON SVCORDERBILL.ORDERPORTID=SVCORDERPORT.ORDERPORTID "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERQUANTITY ON SVCORDERQUANTITY.ORDERQUANTITYID=SVCORDERBILL.ORDERQUANTITYID "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS LOADINGCNO ON SVCORDERPORT.LoadAreaNo=LOADINGCNO.areano "
        ssql = ssql + vbCrLf + " LEFT JOIN MTArea AS DELIVERYCNO ON SVCORDERPORT.DestAreaNo=DELIVERYCNO.areano "
        ssql = ssql + vbCrLf + " INNER JOIN SVCORDERSHIPPER ON SVCORDERBILL.ORDERSHIPPERID=SVCORDERSHIPPER.ORDERSHIPPERID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS SHIPPERNO ON SVCORDERSHIPPER.SHIPPERNO=SHIPPERNO.OBJADDRESSID "
        ssql = ssql + vbCrLf + " LEFT JOIN TSOBJADDRESS AS CONSIGNEENO ON SVCORDERSHIPPER.CONSIGNEENO=CONSIGNEENO.OBJADDRESSID WHERE 1=1  AND SVCACCOUNT.HBILLID<0  "

        ssql = ssql & vbCrLf & " AND SVCCHECKNOTEDETAIL.CHECKNOTEID=" & lcheckNoteID & ""
        ' No ORDER BY follows, so rows come in whatever order the database returns them.
        ssql = ssql + vbCrLf + " GROUP BY SHIPPERNO.ADDRESSNAME,SvcOrderBill.VessleCode,CONSIGNEENO.ADDRESSNAME,SVCORDERQUANTITY.WEIGHTCOUNT,SVCORDERBILL.ORDERBILLID,SVCORDERBILL.ORDERBILLCODE,DBO.FUN_FORMATTIME(SVCORDERCUSTOMER.FIXSHIPPINGDATE),LOADINGCNO.AreaNameC,DELIVERYCNO.AreaNameC,SHIPPERNO.OTHERNOTE,CONSIGNEENO.OTHERNOTE,SVCORDERSHIPPER.CONSIGNEE"

        ' Results are read by position, as in the other layouts.
        Dim orderTable = G_objService.DB_ExecSelectSQLTable(ssql, False)

        Dim amount As Decimal() = New Decimal(3) {}

        If orderTable.Rows.Count > 0 Then
            '循环生成订单，

            For i As Integer = 0 To orderTable.Rows.Count - 1

                ' Rows start at index 5. From the shipping date on, each column sits one to the
                ' left of ImPortExcel's because there is no car-plate column.
                iRow = sItem.CreateRow(i + 5)

                Dim cell As NPOI.SS.UserModel.ICell


                '根据数据的列数，以及需要填充的位置填充数据。
                '订单编号
                cell = Nothing
                cell = iRow.CreateCell(0)
                cell.SetCellValue(orderTable.Rows(i).Item(0).ToString)
                cell.CellStyle = style2

                '船名
                cell = Nothing
                cell = iRow.CreateCell(1)
                cell.SetCellValue(orderTable.Rows(i).Item(1).ToString)
                cell.CellStyle = style2
                '发货日期
                cell = Nothing
                cell = iRow.CreateCell(2)
                cell.SetCellValue(orderTable.Rows(i).Item(2).ToString)
                cell.CellStyle = style2

                '起运地
                cell = Nothing
                cell = iRow.CreateCell(3)
                cell.SetCellValue(orderTable.Rows(i).Item(3).ToString)
                cell.CellStyle = style2

                '目的地
                cell = Nothing
                cell = iRow.CreateCell(4)
                cell.SetCellValue(orderTable.Rows(i).Item(4).ToString)
                cell.CellStyle = style2

                '发货人
                cell = Nothing
                cell = iRow.CreateCell(5)
                cell.SetCellValue(orderTable.Rows(i).Item(5).ToString)
                cell.CellStyle = style2

                '收货人
                cell = Nothing
                cell = iRow.CreateCell(6)
                cell.SetCellValue(orderTable.Rows(i).Item(6).ToString)
                cell.CellStyle = style2

                '收货客户
                cell = Nothing
                cell = iRow.CreateCell(7)
                cell.SetCellValue(orderTable.Rows(i).Item(7).ToString)
                cell.CellStyle = style2

                '物料名称
                cell = Nothing
                cell = iRow.CreateCell(8)
                cell.SetCellValue(orderTable.Rows(i).Item(8).ToString)
                cell.CellStyle = style2

                '货物款号
                cell = Nothing
                cell = iRow.CreateCell(9)
                cell.SetCellValue(orderTable.Rows(i).Item(9).ToString)
                cell.CellStyle = style2

                '重量
                cell = Nothing
                cell = iRow.CreateCell(10)
                ' An empty or NULL weight parses to 0 through Val and adds nothing to amount(0).
                cell.SetCellValue(Val(orderTable.Rows(i).Item(10).ToString))
                cell.CellStyle = style3
                amount(0) += Val(orderTable.Rows(i).Item(10).ToString)


                '运费
                cell = Nothing
                cell = iRow.CreateCell(11)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(11).ToString))
                cell.CellStyle = style3
                ' amount(1) collects the freight sums from column 11.
                amount(1) += Val(orderTable.Rows(i).Item(11).ToString)

                '代垫费
                cell = Nothing
                cell = iRow.CreateCell(12)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(12).ToString))
                cell.CellStyle = style3
                amount(2) += Val(orderTable.Rows(i).Item(12).ToString)


                '总费用
                cell = Nothing
                cell = iRow.CreateCell(13)
                cell.SetCellValue(Val(orderTable.Rows(i).Item(13).ToString))
                cell.CellStyle = style3
                ' amount(3) collects each order's total, freight plus non-freight.
                amount(3) += Val(orderTable.Rows(i).Item(13).ToString)


                cell = Nothing
                cell = iRow.CreateCell(14)
                ' Column 14 holds the slash-joined account notes.
                cell.SetCellValue(orderTable.Rows(i).Item(14).ToString)
                cell.CellStyle = style2
            Next

        End If

        ' The footer columns are fixed indices shared with the other layouts, not derived from the
        ' data columns above.
        iRow = sItem.CreateRow(orderTable.Rows.Count + 5)

        Dim cell21 As NPOI.SS.UserModel.ICell = Nothing

        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("制单人")

        Dim mtemplployee = New Tatium.AWSysPrevlige.MTEmployee
        mtemplployee.SetService(G_objService)
        If mtemplployee.LoadFromDB(objSvcCheckNote.MakingPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(1)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(3)
        cell21.SetCellValue("审核人")
        If mtemplployee.LoadFromDB(objSvcCheckNote.CheckOverPersonNo) Then
            cell21 = Nothing
            cell21 = iRow.CreateCell(4)
            cell21.SetCellValue(mtemplployee.EmployeeNameC)
        End If

        cell21 = Nothing
        cell21 = iRow.CreateCell(11)
        cell21.SetCellValue("运费合计")
        cell21 = Nothing
        cell21 = iRow.CreateCell(12)
        cell21.SetCellValue(amount(1))
        cell21.CellStyle = style14

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("代垫费合计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        cell21.SetCellValue(amount(2))
        cell21.CellStyle = style14

        iRow = sItem.CreateRow(orderTable.Rows.Count + 6)


        cell21 = Nothing
        cell21 = iRow.CreateCell(0)
        cell21.SetCellValue("账单日期")

        cell21 = Nothing
        cell21 = iRow.CreateCell(1)
        ' MakingDate is passed as a Date, so it is stored as an Excel date value rather than the
        ' yyyy-MM-dd text the other layouts write; how it displays depends on the cell's format.
        cell21.SetCellValue(objSvcCheckNote.MakingDate)

        cell21 = Nothing
        cell21 = iRow.CreateCell(13)
        cell21.SetCellValue("费用总计")

        cell21 = Nothing
        cell21 = iRow.CreateCell(14)
        ' The grand total is the sum of the order totals gathered in amount(3).
        cell21.SetCellValue(amount(3))
        cell21.CellStyle = style14


    End Sub

End Class
