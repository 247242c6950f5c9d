' Builds an Excel (.xls) workbook of one month's voucher fee entries of type 550208 and sends it
' to the browser as a file download. Page_Load takes the MatchSQL request value, passes it with a
' new NPOI workbook to ImPortExcel, and then writes the filled workbook to the response.
' ImPortExcel reads the year from the first four characters of the value and the month from the
' last two. It queries that month's entries sorted by section and lays them out one section block
' after another. Each block has a header row, one row per entry, and a month total and a
' year-to-date total, which come from two more queries per section.
Imports AWSysBase.Sys
Imports AWSysWeb.SaaSServer
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Partial Public Class HospitalityDetail
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the raw MatchSQL request value; ImPortExcel uses only its first four and last two
    ''' characters, as year and month.
    ''' </summary>
    Public lSql As String
    Public lTSQL As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim oWork As New NPOI.HSSF.UserModel.HSSFWorkbook '创建Excel工作簿
        lSql = Me.Request("MatchSQL")
        ' ImPortExcel fills this workbook in place, so all sheet content exists before any bytes
        ' are written to the response.
        ImPortExcel(lSql, oWork)
        Dim fileName As String = "业务招待费.xls"
        If oWork Is Nothing Then
            Return
        End If
        Try
            ' Clear discards the output buffered so far, including the script written above, so
            ' the response body begins with the workbook bytes.
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = System.Text.Encoding.GetEncoding("GB2312")
            ' The file name is URL-encoded as UTF-8 so that its non-ASCII characters survive
            ' inside the Content-Disposition header.
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(fileName, System.Text.Encoding.UTF8))
            ' NPOI serializes the whole workbook straight into the response stream.
            oWork.Write(Response.OutputStream)
            Response.Flush()
            Me.Response.Write("<script>parent.G_DialogClose();</script>")
            ' SuppressContent stops any further body output, including the page markup rendered
            ' after Load.
            Response.SuppressContent = True
        Catch ex As Exception
            ' A failure is only logged with its message; the client keeps whatever was already
            ' flushed.
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try
        oWork = Nothing
    End Sub

    ''' <summary>
    ''' Fills oWork with one sheet. Row 0 holds the title, and section blocks follow from row 1.
    ''' Column 0 holds the month, column 1 the section name or entry note, column 2 is left blank,
    ''' and column 3 holds the amount or a header label.
    ''' </summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)

        Dim lStart, lEnd As String
        Dim ldt, lNextDT, lnewDT As DataTable

        Dim oSheet As NPOI.SS.UserModel.ISheet
        Dim oRow As NPOI.SS.UserModel.IRow
        Dim oCell As NPOI.SS.UserModel.ICell
        Dim oStyle As NPOI.SS.UserModel.ICellStyle
        Dim oFont As NPOI.SS.UserModel.IFont

        oSheet = oWork.CreateSheet("业务招待费")

        Dim oStyle2 As NPOI.SS.UserModel.ICellStyle
        Dim oFont2 As NPOI.SS.UserModel.IFont
        Dim oFont3 As NPOI.SS.UserModel.IFont

        Dim lYear As String
        Dim lMonth As String
        '创建Sheet工作表
        oRow = oSheet.CreateRow(0)  '默认第一行为0
        ' Dotted-border style, applied only to the title cell.
        oStyle = oWork.CreateCellStyle()
        oFont = oWork.CreateFont()
        oStyle.BorderTop = BorderStyle.Dotted
        oStyle.BorderBottom = BorderStyle.Dotted
        oStyle.BorderLeft = BorderStyle.Dotted
        oStyle.BorderRight = BorderStyle.Dotted
        oStyle.VerticalAlignment = VerticalAlignment.Center

        ' Centred, wrapped, bold style with medium borders, used for every section header row.
        oStyle2 = oWork.CreateCellStyle()
        oFont2 = oWork.CreateFont()
        oStyle2.Alignment = HorizontalAlignment.Center
        oStyle2.VerticalAlignment = VerticalAlignment.Center
        oStyle2.WrapText = True
        oStyle2.BorderBottom = BorderStyle.Medium
        oStyle2.BorderLeft = BorderStyle.Medium
        oStyle2.BorderTop = BorderStyle.Medium
        oStyle2.BorderRight = BorderStyle.Medium
        oFont2.Boldweight = 32767
        ' FontHeight is in twentieths of a point, so 200 gives 10-point text.
        oFont2.FontHeight = 200
        oFont2.FontName = "Arial"
        oStyle2.SetFont(oFont2)

        Dim oStyle_2 As NPOI.SS.UserModel.ICellStyle
        oStyle_2 = oWork.CreateCellStyle()
        oFont3 = oWork.CreateFont()
        oStyle_2.Alignment = HorizontalAlignment.Center
        oStyle_2.VerticalAlignment = VerticalAlignment.Center
        oStyle_2.WrapText = True
        oFont3.Boldweight = 32767
        oFont3.FontHeight = 200
        oFont3.FontName = "Arial"
        oStyle_2.SetFont(oFont3)

        ' The title in row 0 is merged across columns 0 to 3 so it spans all four data columns.
        oSheet.AddMergedRegion(New CellRangeAddress(0, 0, 0, 3))
        oCell = oRow.CreateCell(0)
        oCell.SetCellValue("财务报告附注")
        oCell.CellStyle = oStyle
        oSheet.SetColumnWidth(0, 2250)
        oSheet.SetColumnWidth(1, 22500)
        oSheet.SetColumnWidth(2, 1500)
        oSheet.SetColumnWidth(3, 4500)

        '设置"0.00"风格
        Dim numstyle As ICellStyle
        numstyle = oWork.CreateCellStyle()
        ' numstyle formats every amount cell in column 3 with two decimals.
        numstyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")

        '设置"0.00%"风格
        Dim percentstyle As ICellStyle
        percentstyle = oWork.CreateCellStyle()
        percentstyle.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        ' Doubling single quotes keeps the year and month text from closing the SQL string
        ' literals they are placed in.
        lYear = Left(strAttSQL, 4).Replace("'", "''")
        lMonth = Right(strAttSQL, 2).Replace("'", "''")
        lStart = lYear + "-01-01 00:00:00.000"
        lEnd = ""
        ' Picks the last day of the chosen month for the year-to-date upper bound. For example,
        ' month "04" gives Val 4, so lEnd ends in "-04-30 23:59:59.999". Any month in neither
        ' list, including February and out-of-range values, falls through to the last two
        ' branches, where a year divisible by 4 gets day 29.
        If Val(lMonth) = 1 Or Val(lMonth) = 3 Or Val(lMonth) = 5 Or Val(lMonth) = 7 Or Val(lMonth) = 8 Or Val(lMonth) = 10 Or Val(lMonth) = 12 Then
            lEnd = lYear + "-" + lMonth + "-31 23:59:59.999"
        ElseIf Val(lMonth) = 4 Or Val(lMonth) = 6 Or Val(lMonth) = 9 Or Val(lMonth) = 11 Then
            lEnd = lYear + "-" + lMonth + "-30 23:59:59.999"
        ElseIf Val(lYear) Mod 4 = 0 Then                        '因为90年以后到21世纪末2 月均为28天，只有闰年是29天。相等等于0，就是倍数的余数为0就是闰年
            lEnd = lYear + "-" + lMonth + "-29 23:59:59.999"
        Else                                                    '与29相等则为闰年，28则为平年。0为闰年
            lEnd = lYear + "-" + lMonth + "-28 23:59:59.999"
        End If
        Dim lMainSQL, lstrSQLnew, lstrSQLnext As String
        Dim j As Integer
        Dim lstrSQL As String
        ' This is the year-to-date range, from 1 January through the end of the chosen month.
        lMainSQL = " and finvoucher.voucherdate>='" + lStart + "'  and finvoucher.voucherdate<='" + lEnd + "' "
        ' Detail query: the net amount (debit minus credit) of each matching fee line in the
        ' chosen calendar month. It is ordered by section so that each section's rows are
        ' contiguous, which the loop relies on to detect where a block ends.
        lstrSQL = "select FeeNote,MTSection.SectionNameC,VouDebitFee-VouCreditFee moneys from FinVoucherFee,FinVoucher,MTSection "
        lstrSQL = lstrSQL + " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo"
        lstrSQL = lstrSQL + " and FinFeeTypeNo='550208'  " + " and finvoucher.VOverFlag=1 " + " and year(finvoucher.voucherdate)='" + lYear + "' and month(finvoucher.voucherdate)='" + lMonth + "' order by  SectionNameC"
        ldt = G_objService.DB_ExecSelectSQLTable(lstrSQL, False)
        ' Month total per section. The caller appends a section filter and then lstrSQLnewleft, so
        ' the group by comes last.
        lstrSQLnew = "select MTSection.SectionNameC,sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        lstrSQLnew = lstrSQLnew + " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        lstrSQLnew = lstrSQLnew + " and FinFeeTypeNo='550208'  " + " and finvoucher.VOverFlag=1 " + " and year(finvoucher.voucherdate)='" + lYear + "' and month(finvoucher.voucherdate)='" + lMonth + "'"
        Dim lstrSQLnewleft As String
        lstrSQLnewleft = " group by  SectionNameC"
        ' Year-to-date total per section, with the same fee type and flag, limited by the lMainSQL
        ' date range instead of a single month.
        lstrSQLnext = "select MTSection.SectionNameC,sum(VouDebitFee-VouCreditFee) moneys from FinVoucherFee,FinVoucher,MTSection "
        lstrSQLnext = lstrSQLnext + " where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTSection.SectionNo=VouSessionNo "
        lstrSQLnext = lstrSQLnext + " and FinFeeTypeNo='550208'  " + " and finvoucher.VOverFlag=1  " + lMainSQL
        ' rowcount counts the section blocks opened so far. Each earlier block adds three extra
        ' rows (month total, year total and the next header), which is why the row formulas
        ' multiply by 3.
        Dim rowcount As Integer
        rowcount = 0
        ' Example with two entries in the first section and one in the second: header at row 1,
        ' entries at rows 2 and 3, totals at rows 4 and 5, second header at row 6, entry at row 7,
        ' and final totals at rows 8 and 9.
        For j = 0 To ldt.Rows.Count - 1
            ' The first entry opens the first block: its header with the section name goes in row
            ' 1, and the entry itself goes in row 2.
            If j = 0 Then
                oRow = oSheet.CreateRow(j + 1)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("月份")
                oCell.CellStyle = oStyle2
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue(ldt.Rows(j).Item("SectionNameC").ToString)
                oCell.CellStyle = oStyle2
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue("")
                oCell.CellStyle = oStyle2
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue("支出")
                oCell.CellStyle = oStyle2
                rowcount = rowcount + 1
                oRow = oSheet.CreateRow(j + 1 + rowcount)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                ' Column 0 shows the month as the two-character text taken from the request value.
                oCell.SetCellValue(lMonth)
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue((ldt.Rows(j).Item("FeeNote")).ToString())
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue("")
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                ' Val turns the amount text into a number; a null amount becomes an empty string
                ' and then 0.
                oCell.SetCellValue(Val((ldt.Rows(j).Item("moneys").ToString)))
                oCell.CellStyle = numstyle
            Else
                ' A change of section (compared after trimming) closes the previous block, so the
                ' totals are queried for the previous row's section, not the current one.
                If Trim(ldt.Rows(j)("SectionNameC").ToString) <> Trim(ldt.Rows(j - 1)("SectionNameC").ToString) Then
                    lNextDT = G_objService.DB_ExecSelectSQLTable(lstrSQLnew + " and SectionNameC='" +
                  ldt.Rows(j - 1).Item("SectionNameC").ToString.Replace("'", "''") + "' " + lstrSQLnewleft, False)
                    lnewDT = G_objService.DB_ExecSelectSQLTable(lstrSQLnext + " and SectionNameC='" +
              ldt.Rows(j - 1).Item("SectionNameC").ToString.Replace("'", "''") + "' " + lstrSQLnewleft, False)
                    oRow = oSheet.CreateRow(j + rowcount * 3 - 1)
                    oCell = Nothing
                    oCell = oRow.CreateCell(0)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(1)
                    oCell.SetCellValue("当月合计")
                    oCell = Nothing
                    oCell = oRow.CreateCell(2)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(3)
                    ' Reads the single grouped row returned for that section's month total.
                    oCell.SetCellValue(Val((lNextDT.Rows(0).Item("moneys").ToString)))
                    oCell.CellStyle = numstyle
                    oRow = oSheet.CreateRow(j + rowcount * 3)
                    oCell = Nothing
                    oCell = oRow.CreateCell(0)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(1)
                    oCell.SetCellValue("本年合计")
                    oCell = Nothing
                    oCell = oRow.CreateCell(2)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(3)
                    oCell.SetCellValue(Val((lnewDT.Rows(0).Item("moneys").ToString)))
                    oCell.CellStyle = numstyle
                    oRow = oSheet.CreateRow(j + rowcount * 3 + 1)
                    oCell = Nothing
                    oCell = oRow.CreateCell(0)
                    oCell.SetCellValue("月份")
                    oCell.CellStyle = oStyle2
                    oCell = Nothing
                    oCell = oRow.CreateCell(1)
                    oCell.SetCellValue(ldt.Rows(j).Item("SectionNameC").ToString)
                    oCell.CellStyle = oStyle2
                    oCell = Nothing
                    oCell = oRow.CreateCell(2)
                    oCell.SetCellValue("")
                    oCell.CellStyle = oStyle2
                    oCell = Nothing
                    oCell = oRow.CreateCell(3)
                    oCell.SetCellValue("支出")
                    oCell.CellStyle = oStyle2
                    rowcount = rowcount + 1
                    ' After the increment, j+2+(rowcount-1)*3 places the entry directly below the
                    ' new header.
                    oRow = oSheet.CreateRow(j + 2 + (rowcount - 1) * 3)
                    oCell = Nothing
                    oCell = oRow.CreateCell(0)
                    oCell.SetCellValue(lMonth)
                    oCell = Nothing
                    oCell = oRow.CreateCell(1)
                    oCell.SetCellValue((ldt.Rows(j).Item("FeeNote")).ToString())
                    oCell = Nothing
                    oCell = oRow.CreateCell(2)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(3)
                    oCell.SetCellValue(Val((ldt.Rows(j).Item("moneys").ToString)))
                    oCell.CellStyle = numstyle
                Else
                    ' A continuing section uses the same formula, so its rows stay consecutive as
                    ' j rises by one.
                    oRow = oSheet.CreateRow(j + 2 + (rowcount - 1) * 3)
                    oCell = Nothing
                    oCell = oRow.CreateCell(0)
                    oCell.SetCellValue(lMonth)
                    oCell = Nothing
                    oCell = oRow.CreateCell(1)
                    oCell.SetCellValue((ldt.Rows(j).Item("FeeNote")).ToString())
                    oCell = Nothing
                    oCell = oRow.CreateCell(2)
                    oCell.SetCellValue("")
                    oCell = Nothing
                    oCell = oRow.CreateCell(3)
                    oCell.SetCellValue(Val((ldt.Rows(j).Item("moneys").ToString)))
                    oCell.CellStyle = numstyle
                End If
            End If
            ' The last entry closes the final block. If that entry also opened a new section, both
            ' sets of totals are written: the previous section's first, then its own.
            If j = ldt.Rows.Count - 1 Then
                lNextDT = G_objService.DB_ExecSelectSQLTable(lstrSQLnew + " and SectionNameC='" +
                  ldt.Rows(j).Item("SectionNameC").ToString.Replace("'", "''") + "' " + lstrSQLnewleft, False)
                lnewDT = G_objService.DB_ExecSelectSQLTable(lstrSQLnext + " and SectionNameC='" +
              ldt.Rows(j).Item("SectionNameC").ToString.Replace("'", "''") + "' " + lstrSQLnewleft, False)
                ' j+(rowcount-1)*3+2 is the last entry's row, so the month and year totals go at
                ' +3 and +4, just below it.
                oRow = oSheet.CreateRow(j + (rowcount - 1) * 3 + 3)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("当月合计")
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue("")
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue(Val((lNextDT.Rows(0).Item("moneys").ToString)))
                oCell.CellStyle = numstyle
                oRow = oSheet.CreateRow(j + (rowcount - 1) * 3 + 4)
                oCell = Nothing
                oCell = oRow.CreateCell(0)
                oCell.SetCellValue("")
                oCell = Nothing
                oCell = oRow.CreateCell(1)
                oCell.SetCellValue("本年合计")
                oCell = Nothing
                oCell = oRow.CreateCell(2)
                oCell.SetCellValue("")
                oCell = Nothing
                oCell = oRow.CreateCell(3)
                oCell.SetCellValue(Val((lnewDT.Rows(0).Item("moneys").ToString)))
                oCell.CellStyle = numstyle
            End If
        Next
        ' When the detail query returns no rows the loop never runs, and the sheet holds only the
        ' title row.
        oSheet = Nothing
    End Sub


End Class
