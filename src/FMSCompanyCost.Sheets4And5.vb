Partial Public Class FMSCompanyCost
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' Fills sheet index 4 of the workbook with one month of fee-type sums for voucher session
    ''' '003'. The workbook is changed in place.
    ''' </summary>
    Private Sub ImPortExcel4(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim oSheet As NPOI.SS.UserModel.ISheet
        Dim oRow As NPOI.SS.UserModel.IRow
        ' Sheet indexes are zero-based, so index 4 is the fifth sheet of the template workbook.
        ' ImPortExcel5 uses index 5 in the same way.
        oSheet = oWork.GetSheetAt(4)
        ' oRow starts on row 0 and is reassigned below for months 1 to 12.
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ' Each CreateCellStyle and CreateFont call adds a new style or font entry to the workbook
        ' itself, so every call of this method grows the workbook's style and font tables.
        Dim styleBorderTopBottom As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fBorderTopBottom As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleBorderTopBottom.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleTitle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fTitle As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTitle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTitle.WrapText = True
        styleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        fTitle.Boldweight = 32767
        ' Font height is in twentieths of a point, so 200 is 10 pt.
        fTitle.FontHeight = 200
        fTitle.FontName = "Arial"
        styleTitle.SetFont(fTitle)


        Dim styleData As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fData As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleData.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleData.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleData.WrapText = True
        fData.Boldweight = 32767
        fData.FontHeight = 200
        fData.FontName = "Arial"
        styleData.SetFont(fData)

        Dim styleData2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        ' GetBuiltinFormat looks up the index of a built-in number format by its pattern text.
        ' "0.00" shows two decimals, so 1234.5 appears as 1234.50.
        styleData2.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim styleData3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        ' The "0.00%" format multiplies by 100 for display, so a stored 0.125 shows as 12.50%.
        styleData3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim strYear As String
        Dim strYearMonth As String
        Dim strMonth As String
        Dim strYEarS As String
        Dim strYEarE As String
        ' strAttSQL is read by position, with the year in the first four characters and the month
        ' in the last two. For "2024-07" this gives "2024" and "07". A one-digit month such as
        ' "2024-7" yields "-7", which matches no month below.
        strYear = Left(strAttSQL, 4)
        ' Right takes the last two characters whatever separator comes before them, so "202407"
        ' and "2024-07" both yield year "2024" and month "07".
        strMonth = Right(strAttSQL, 2)
        ' Val returns a Double and the assignment turns it back into text, so "2024" gives "2023".
        ' A non-numeric year prefix makes Val return 0, and this becomes "-1".
        strYearMonth = Val(strYear) - 1

        ' The range start is always 1 January of the parsed year at midnight, for example
        ' "2024-01-01 00:00:00.000", whatever month is requested.
        strYEarS = strYear & "-01-01 00:00:00.000"
        strYEarE = ""
        ' This builds the last instant of the chosen month. For 2024-02 it gives "2024-02-29
        ' 23:59:59.999", because February gets 29 days whenever the year is divisible by 4.
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            ' The month text is used as parsed, with its leading zero kept, so July 2024 gives
            ' "2024-07-31 23:59:59.999".
            strYEarE = strYear & "-" & strMonth & "-31 23:59:59.999"
        Else
            If Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
                ' April 2024 gives "2024-04-30 23:59:59.999".
                strYEarE = strYear & "-" & strMonth & "-30 23:59:59.999"
            Else
                ' Every month value not listed in the two branches above lands here and gets a
                ' February-style end day. That includes 2, and also any out-of-range or unparsable
                ' value, because Val of text it cannot read is 0. For 2023 the result is
                ' "2023-02-28 23:59:59.999".
                If Val(strYear) Mod 4 = 0 Then
                    strYEarE = strYear & "-" & strMonth & "-29 23:59:59.999"
                Else
                    strYEarE = strYear & "-" & strMonth & "-28 23:59:59.999"
                End If
            End If
        End If

        Dim strDate As String
        Dim strSQL As String
        ' CDate parses the month-end text with the current culture and raises an
        ' InvalidCastException on a string it cannot read, so a malformed period can stop the
        ' method here, before the query runs and before any value is written. Concatenating the
        ' resulting Date converts it back to text in the culture's format, which need not match
        ' strYEarE.
        strDate = " and finvoucher.voucherdate>='" & strYEarS & "'  and finvoucher.voucherdate<='" & CDate(strYEarE) & "' "

        ' Every column nets each fee line by its item side. When FinItemCDType is 0 the amount is
        ' debit minus credit, otherwise credit minus debit. Fee types are matched as substrings
        ' anywhere in FinFeeTypeNo, so a new pattern must be checked against all the others, or
        ' one code could be counted in two columns.
        strSQL = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        ' a2 matches 55020103 and a3 matches 55020102, so columns E and F are not in code order.
        ' The cell each sum lands in is fixed by the alias read back below, not by its position in
        ' the SELECT.
        strSQL = strSQL & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSQL = strSQL & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' a5 merges two fee types, 550204 and 550205, into one column with an OR inside the CASE
        ' condition. A line matching both patterns is still counted once, because the CASE yields
        ' one amount per row.
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSQL = strSQL & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSQL = strSQL & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        ' b2 likewise merges 550206 and 550214 into a single column.
        strSQL = strSQL & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSQL = strSQL & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSQL = strSQL & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' b6 is the constant 0, so cell 18 always receives 0.
        strSQL = strSQL & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        ' b9 sums two codes, 550304 and 550303. The extra pair of parentheses around its SUM does
        ' not change the value.
        strSQL = strSQL & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSQL = strSQL & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        strSQL = strSQL & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' The FROM list uses comma joins, so the WHERE conditions do the joining. Each fee line is
        ' matched to its voucher by VoucherID and to its item by FinItemNo equal to FinFeeTypeNo,
        ' and that item row supplies FinItemCDType. A fee line with no matching MTFinItem row
        ' drops out of every column, and duplicate FinItemNo rows would count the line more than
        ' once. The text ends with a space so the period filter can be appended with "and".
        strSQL = strSQL & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo  and  finvoucherfee.vousessionNo = '003' "

        Dim dt4 As DataTable
        ' Only session '003' is summed here. Val turns the month "07" into 7, so the year and
        ' month compare with the plain numbers that year() and month() return.
        dt4 = G_objService.DB_ExecSelectSQLTable(strSQL & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)

        ' Each month owns a five-row block, so the zero-based row index is 2 + 5 * (month - 1),
        ' for example July gives 2 + 30 = 32. The template sheet must already hold that row,
        ' because GetRow returns Nothing for an undefined row and the CreateCell calls below would
        ' then throw. A month outside 1 to 12 matches no branch and leaves oRow on the row 0
        ' taken at the top.
        If Val(strMonth) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' The query has no GROUP BY, so it always returns exactly one row and Rows(0) is safe.
        ' When no voucher matches, each SUM is NULL, ToString gives an empty string and Val of
        ' that is 0, so an empty month writes zeros rather than failing. Columns a1 to a9 go to
        ' cell indexes 3 to 11 (D to L), and b1 to b12 go to 13 to 24 (N to Y).
        oRow.CreateCell(3).SetCellValue(Val(dt4.Rows(0)("a1").ToString()))
        oRow.CreateCell(4).SetCellValue(Val(dt4.Rows(0)("a2").ToString()))
        oRow.CreateCell(5).SetCellValue(Val(dt4.Rows(0)("a3").ToString()))
        oRow.CreateCell(6).SetCellValue(Val(dt4.Rows(0)("a4").ToString()))
        oRow.CreateCell(7).SetCellValue(Val(dt4.Rows(0)("a5").ToString()))
        oRow.CreateCell(8).SetCellValue(Val(dt4.Rows(0)("a6").ToString()))
        oRow.CreateCell(9).SetCellValue(Val(dt4.Rows(0)("a7").ToString()))
        oRow.CreateCell(10).SetCellValue(Val(dt4.Rows(0)("a8").ToString()))
        oRow.CreateCell(11).SetCellValue((Val(dt4.Rows(0)("a9").ToString())))
        ' RowNum is zero-based while A1 references are one-based, hence the + 1. For July, RowNum
        ' 32 gives sum(D33:L33), the total of the nine a-columns, placed in column M.
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")

        ' Column M (index 12) holds the a-total, so the b-columns start at index 13 and leave it
        ' intact.
        oRow.CreateCell(13).SetCellValue(Val(dt4.Rows(0)("b1").ToString()))
        oRow.CreateCell(14).SetCellValue(Val(dt4.Rows(0)("b2").ToString()))
        oRow.CreateCell(15).SetCellValue(Val(dt4.Rows(0)("b3").ToString()))
        oRow.CreateCell(16).SetCellValue(Val(dt4.Rows(0)("b4").ToString()))
        oRow.CreateCell(17).SetCellValue(Val(dt4.Rows(0)("b5").ToString()))
        oRow.CreateCell(18).SetCellValue(Val(dt4.Rows(0)("b6").ToString()))
        oRow.CreateCell(19).SetCellValue(Val(dt4.Rows(0)("b7").ToString()))
        oRow.CreateCell(20).SetCellValue(Val(dt4.Rows(0)("b8").ToString()))
        oRow.CreateCell(21).SetCellValue(Val(dt4.Rows(0)("b9").ToString()))
        oRow.CreateCell(22).SetCellValue(Val(dt4.Rows(0)("b10").ToString()))
        oRow.CreateCell(23).SetCellValue(Val(dt4.Rows(0)("b11").ToString()))
        oRow.CreateCell(24).SetCellValue(Val(dt4.Rows(0)("b12").ToString()))
        ' Column Z (index 25) totals the twelve b-columns the same way. For July this is
        ' sum(N33:Y33), which includes the constant zero in column S.
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")
    End Sub
    ''' <summary>
    ''' Fills sheet index 5 in the same layout as ImPortExcel4, but over voucher sessions '027' and
    ''' '044'.
    ''' </summary>
    Private Sub ImPortExcel5(ByVal strAttSQL As String, ByRef oWork As NPOI.HSSF.UserModel.HSSFWorkbook)
        Dim oSheet As NPOI.SS.UserModel.ISheet
        Dim oRow As NPOI.SS.UserModel.IRow
        ' Index 5 is the sixth sheet. Its row blocks must follow the layout ImPortExcel4 expects
        ' on sheet index 4, because both methods write the same row and cell indexes.
        oSheet = oWork.GetSheetAt(5)
        ' As in ImPortExcel4, row 0 is fetched or created first and is kept only when the month
        ' matches none of the twelve branches below.
        oRow = If(oSheet.GetRow(0), oSheet.CreateRow(0))

        ' These style and font objects are new workbook entries, separate from the ones
        ' ImPortExcel4 creates, so each call adds to the workbook's tables again.
        Dim styleBorderTopBottom As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fBorderTopBottom As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleBorderTopBottom.BorderTop = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderBottom = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderLeft = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.BorderRight = NPOI.SS.UserModel.BorderStyle.Dotted
        styleBorderTopBottom.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center

        Dim styleTitle As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fTitle As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleTitle.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleTitle.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleTitle.WrapText = True
        styleTitle.BorderBottom = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderLeft = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderTop = NPOI.SS.UserModel.BorderStyle.Medium
        styleTitle.BorderRight = NPOI.SS.UserModel.BorderStyle.Medium
        fTitle.Boldweight = 32767
        fTitle.FontHeight = 200
        fTitle.FontName = "Arial"
        styleTitle.SetFont(fTitle)


        Dim styleData As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        Dim fData As NPOI.SS.UserModel.IFont = oWork.CreateFont

        styleData.Alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
        styleData.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center
        styleData.WrapText = True
        fData.Boldweight = 32767
        fData.FontHeight = 200
        fData.FontName = "Arial"
        styleData.SetFont(fData)

        Dim styleData2 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        styleData2.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00")
        Dim styleData3 As NPOI.SS.UserModel.ICellStyle = oWork.CreateCellStyle
        styleData3.DataFormat = NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("0.00%")

        Dim strYear As String
        Dim strYearMonth As String
        Dim strMonth As String
        Dim strYEarS As String
        Dim strYEarE As String
        ' Same positional parsing as ImPortExcel4: the first four characters are the year and the
        ' last two are the month.
        strYear = Left(strAttSQL, 4)
        ' As in ImPortExcel4, both "202412" and "2024-12" give year "2024" and month "12".
        strMonth = Right(strAttSQL, 2)
        ' As in ImPortExcel4, this holds the previous year as text, for example "2023" for "2024".
        strYearMonth = Val(strYear) - 1

        ' Like ImPortExcel4, the start is midnight on 1 January of the parsed year, whatever the
        ' month.
        strYEarS = strYear & "-01-01 00:00:00.000"
        strYEarE = ""
        ' Month-end rule as in ImPortExcel4: 31, 30, or 29/28 by year Mod 4.
        If Val(strMonth) = 1 Or Val(strMonth) = 3 Or Val(strMonth) = 5 Or Val(strMonth) = 7 Or Val(strMonth) = 8 Or Val(strMonth) = 10 Or Val(strMonth) = 12 Then
            strYEarE = strYear & "-" & strMonth & "-31 23:59:59.999"
        Else
            If Val(strMonth) = 4 Or Val(strMonth) = 6 Or Val(strMonth) = 9 Or Val(strMonth) = 11 Then
                strYEarE = strYear & "-" & strMonth & "-30 23:59:59.999"
            Else
                If Val(strYear) Mod 4 = 0 Then
                    strYEarE = strYear & "-" & strMonth & "-29 23:59:59.999"
                Else
                    strYEarE = strYear & "-" & strMonth & "-28 23:59:59.999"
                End If
            End If
        End If

        Dim strDate As String
        Dim strSQL As String
        ' As in ImPortExcel4, CDate can throw here on an unreadable month-end string, which ends
        ' the method before the query runs or any cell is written.
        strDate = " and finvoucher.voucherdate>='" & strYEarS & "'  and finvoucher.voucherdate<='" & CDate(strYEarE) & "' "

        ' The SELECT list matches ImPortExcel4 column for column. A change to a fee-type pattern
        ' needs the same change there if the two sheets are to keep matching columns.
        strSQL = "select sum(case when (FinFeeTypeNo like '%55020101%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a1,"
        strSQL = strSQL & "sum(case when (FinFeeTypeNo like '%55020103%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a2,"
        strSQL = strSQL & "sum(case when (FinFeeTypeNo like '%55020102%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a3,sum(case when (FinFeeTypeNo like '%550202%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a4,sum(case when (FinFeeTypeNo like '%550204%' or FinFeeTypeNo like '%550205%') then (case when FinItemCDType=0"
        strSQL = strSQL & " then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)a5,sum(case when (FinFeeTypeNo like '%550210%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a6,sum(case when (FinFeeTypeNo like '%550211%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a7,sum(case when (FinFeeTypeNo like '%550212%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a8,sum(case when (FinFeeTypeNo like '%550213%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        strSQL = strSQL & " else VouCreditFee-VouDebitFee end)else 0 end)a9,"
        strSQL = strSQL & " sum(case when (FinFeeTypeNo like '%550207%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b1 ,"
        strSQL = strSQL & "  sum(case when (FinFeeTypeNo like '%550206%' or FinFeeTypeNo like '%550214%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b2 ,"
        strSQL = strSQL & "  sum(case when (FinFeeTypeNo like '%550209%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b3, sum(case when (FinFeeTypeNo like '%550203%') "
        strSQL = strSQL & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b4, sum(case when (FinFeeTypeNo like '%550208%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee"
        ' b6 is again the constant 0, so column S on this sheet is always 0 too.
        strSQL = strSQL & "  else VouCreditFee-VouDebitFee end)else 0 end)b5,0 b6, sum(case when (FinFeeTypeNo like '%550216%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b7 ,sum(case when"
        strSQL = strSQL & "  (FinFeeTypeNo like '%550215%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b8,(sum(case when (FinFeeTypeNo like '%550304%' OR FinFeeTypeNo like '%550303%') "
        strSQL = strSQL & " then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end))b9,sum(case when (FinFeeTypeNo like '%550301%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b10 ,"
        strSQL = strSQL & " sum(case when (FinFeeTypeNo like '%550302%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b11 ,sum(case when (FinFeeTypeNo like '%550220%') then (case when FinItemCDType=0 then VouDebitFee-VouCreditFee else VouCreditFee-VouDebitFee end)else 0 end)b12 "
        ' The parentheses around the two session tests are required because AND binds tighter than
        ' OR. Without them, the WHERE would split into two branches: one with the joins and
        ' session '027' but no period filter, and another with session '044' and the appended
        ' period filter but no joins.
        strSQL = strSQL & "   from  FinVoucherFee ,FinVoucher,MTFinItem where FinVoucherFee.VoucherID=FinVoucher.VoucherID and MTFinItem.FinItemNo=FinVoucherFee.FinFeeTypeNo and  (finvoucherfee.vousessionNo = '027' or finvoucherfee.vousessionNo = '044' ) "

        Dim dt4 As DataTable
        ' This sheet sums sessions '027' and '044' together and uses the same year and month
        ' filter as ImPortExcel4.
        dt4 = G_objService.DB_ExecSelectSQLTable(strSQL & " and year(finvoucher.voucherdate)='" & Val(strYear) & "' and month(finvoucher.voucherdate)='" & Val(strMonth) & "' ", False)

        ' Same row layout as ImPortExcel4: row index 2 + 5 * (month - 1), and any other month
        ' value leaves oRow on row 0.
        If Val(strMonth) = 1 Then
            oRow = oSheet.GetRow(2)
        ElseIf Val(strMonth) = 2 Then
            oRow = oSheet.GetRow(7)
        ElseIf Val(strMonth) = 3 Then
            oRow = oSheet.GetRow(12)
        ElseIf Val(strMonth) = 4 Then
            oRow = oSheet.GetRow(17)
        ElseIf Val(strMonth) = 5 Then
            oRow = oSheet.GetRow(22)
        ElseIf Val(strMonth) = 6 Then
            oRow = oSheet.GetRow(27)
        ElseIf Val(strMonth) = 7 Then
            oRow = oSheet.GetRow(32)
        ElseIf Val(strMonth) = 8 Then
            oRow = oSheet.GetRow(37)
        ElseIf Val(strMonth) = 9 Then
            oRow = oSheet.GetRow(42)
        ElseIf Val(strMonth) = 10 Then
            oRow = oSheet.GetRow(47)
        ElseIf Val(strMonth) = 11 Then
            oRow = oSheet.GetRow(52)
        ElseIf Val(strMonth) = 12 Then
            oRow = oSheet.GetRow(57)
        End If
        ' As in ImPortExcel4, Rows(0) always exists, NULL sums become 0 through Val, a1 to a9 fill
        ' D to L and b1 to b12 fill N to Y.
        oRow.CreateCell(3).SetCellValue(Val(dt4.Rows(0)("a1").ToString()))
        oRow.CreateCell(4).SetCellValue(Val(dt4.Rows(0)("a2").ToString()))
        oRow.CreateCell(5).SetCellValue(Val(dt4.Rows(0)("a3").ToString()))
        oRow.CreateCell(6).SetCellValue(Val(dt4.Rows(0)("a4").ToString()))
        oRow.CreateCell(7).SetCellValue(Val(dt4.Rows(0)("a5").ToString()))
        oRow.CreateCell(8).SetCellValue(Val(dt4.Rows(0)("a6").ToString()))
        oRow.CreateCell(9).SetCellValue(Val(dt4.Rows(0)("a7").ToString()))
        oRow.CreateCell(10).SetCellValue(Val(dt4.Rows(0)("a8").ToString()))
        oRow.CreateCell(11).SetCellValue((Val(dt4.Rows(0)("a9").ToString())))
        ' This is the same row-local total as in ImPortExcel4. For December, RowNum 57 gives
        ' sum(D58:L58) in column M.
        oRow.CreateCell(12).SetCellFormula("sum(D" & (oRow.RowNum + 1) & ":L" & (oRow.RowNum + 1) & ")")

        oRow.CreateCell(13).SetCellValue(Val(dt4.Rows(0)("b1").ToString()))
        oRow.CreateCell(14).SetCellValue(Val(dt4.Rows(0)("b2").ToString()))
        oRow.CreateCell(15).SetCellValue(Val(dt4.Rows(0)("b3").ToString()))
        oRow.CreateCell(16).SetCellValue(Val(dt4.Rows(0)("b4").ToString()))
        oRow.CreateCell(17).SetCellValue(Val(dt4.Rows(0)("b5").ToString()))
        oRow.CreateCell(18).SetCellValue(Val(dt4.Rows(0)("b6").ToString()))
        oRow.CreateCell(19).SetCellValue(Val(dt4.Rows(0)("b7").ToString()))
        oRow.CreateCell(20).SetCellValue(Val(dt4.Rows(0)("b8").ToString()))
        oRow.CreateCell(21).SetCellValue(Val(dt4.Rows(0)("b9").ToString()))
        oRow.CreateCell(22).SetCellValue(Val(dt4.Rows(0)("b10").ToString()))
        oRow.CreateCell(23).SetCellValue(Val(dt4.Rows(0)("b11").ToString()))
        oRow.CreateCell(24).SetCellValue(Val(dt4.Rows(0)("b12").ToString()))
        ' For December this writes sum(N58:Y58) in column Z, totalling the b-columns summed over
        ' sessions '027' and '044' together.
        oRow.CreateCell(25).SetCellFormula("sum(N" & (oRow.RowNum + 1) & ":Y" & (oRow.RowNum + 1) & ")")
    End Sub
End Class
