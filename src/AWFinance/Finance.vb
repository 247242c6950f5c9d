Namespace Global.AWFinance
    ''' <summary>Finance and stock analyses made for the report pages.</summary>
    Public Class Finance
        ''' <summary>
        ''' The service performs every query and value conversion in this class. It stays Nothing
        ''' until SetService runs, so GetWMSAnalysis called before SetService fails with a
        ''' NullReferenceException.
        ''' </summary>
        Private m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' The day by day stock of confirmed receipts (WMSInMain, WMSInItem) and issues (WMSOutMain,
        ''' WMSOutItem) from dFrom to dTo. lFunctionID 15000-15003 gives a row per customer, warehouse
        ''' and goods; 15010-15013 a row per received line (an issue counts against the line of the
        ''' pallet it left, WMSPalletDtl). Its last digit is what is counted: 0 pieces, 1 volume,
        ''' 2 weight, 3 packages. strInSQL / strOutSQL ("and ...") narrow the receipt and issue lines;
        ''' the goods are WMSItCNo (MTMaterial). Columns: the row's own, then (goods rows) total in
        ''' and out, average in, out and stock, then the stock before dFrom; with bByDay each day's in,
        ''' out and stock at its end. bFirstColKey tells whether the first column is the row's key.
        ''' </summary>
        Public Function GetWMSAnalysis(ByVal lFunctionID As Integer, ByVal bByDay As Boolean, ByVal dFrom As Date, ByVal dTo As Date,
                                       ByVal strInSQL As String, ByVal strOutSQL As String, ByRef bFirstColKey As Boolean) As DataTable
            ' Any ID of 15010 or more gives one row per received line. Anything lower groups the
            ' rows by goods, customer and warehouse.
            Dim bByLine As Boolean = lFunctionID >= 15010
            ' The last digit indexes aIn/aOut. For example, 15002 counts weight per goods row and
            ' 15011 counts volume per received line.
            Dim lMeasure As Integer = lFunctionID Mod 10
            Dim aIn() As String = {"InItemQty", "InItemTolVol", "InItemWeight", "InPackageQty"}
            Dim aOut() As String = {"OutItemQty", "OutItemTolVol", "OutItemWeight", "OutPackageQty"}
            ' A last digit of 4 to 9 (e.g. 15007) falls back to index 0, pieces.
            If lMeasure > 3 Then lMeasure = 0
            ' Times are dropped so that the day offsets computed in fAdd are whole days.
            dFrom = dFrom.Date : dTo = dTo.Date
            ' dEnd is an exclusive upper bound, so movements at any hour of dTo are included.
            ' There is no lower bound, because movements before dFrom are needed for the opening
            ' stock.
            Dim dEnd As Date = dTo.AddDays(1)
            ' strInSQL is appended after the date condition, so it must begin with "and". Ordering
            ' by goods then line ID fixes the first-seen order of the rows.
            Dim oIn As DataTable = m_objService.DB_CmdTable("Select WMSInItem.InItemID, WMSInMain.InMainCode, WMSInMain.InMainDate, WMSInItem.InItemCargoNo, " &
                "WMSItCNo.MaterialNameC, WMSInMain.InCustomerNo, WMSInMain.WareHouseNo, WMSInItem." & aIn(lMeasure) & " From WMSInMain " &
                "Inner Join WMSInItem On WMSInItem.InMainID=WMSInMain.InMainID Left Join MTMaterial WMSItCNo On WMSItCNo.MaterialNo=WMSInItem.InItemCargoNo " &
                "Where WMSInMain.ConfirmFlag=1 And WMSInMain.InMainDate<? " & strInSQL & " Order By WMSInItem.InItemCargoNo, WMSInItem.InItemID", dEnd)
            ' Each issue line is joined through its pallet detail to the receipt line the goods
            ' left. Without an Order By, goods that first appear in issues keep the order the
            ' database returns them in.
            Dim oOut As DataTable = m_objService.DB_CmdTable("Select WMSPalletDtl.InItemID, WMSOutMain.OutMainDate, WMSOutItem.OutItemCargoNo, WMSItCNo.MaterialNameC, " &
                "WMSOutMain.OutCustomerNo, WMSOutMain.WareHouseNo, WMSOutItem." & aOut(lMeasure) & " From WMSOutMain " &
                "Inner Join WMSOutItem On WMSOutItem.OutMainID=WMSOutMain.OutMainID Left Join WMSPalletDtl On WMSPalletDtl.PalletDtlID=WMSOutItem.PalletDtlID " &
                "Left Join MTMaterial WMSItCNo On WMSItCNo.MaterialNo=WMSOutItem.OutItemCargoNo " &
                "Where WMSOutMain.ConfirmFlag=1 And WMSOutMain.OutMainDate<? " & strOutSQL, dEnd)

            ' The count is dFrom to dTo inclusive: dFrom the 1st and dTo the 3rd give a dEnd of
            ' the 4th and 3 days. When dTo is before dFrom the count is clamped to 0, leaving
            ' empty day arrays. This is consistent because every fetched movement then lies before
            ' dFrom.
            Dim lDays As Integer = CInt((dEnd - dFrom).TotalDays)
            If lDays < 0 Then lDays = 0
            ' a row: its own values, the movement before dFrom, each day's in and out
            Dim oRows As New Dictionary(Of String, Object())
            Dim aKeys As New List(Of String)
            ' A row is created on first sight and its key appended to aKeys, so the output follows
            ' first-seen order. Later calls ignore aOwn, so a row's own values come from the first
            ' record read for it.
            Dim fRow = Function(strKey As String, aOwn() As Object) As Object()
                           If Not oRows.ContainsKey(strKey) Then
                               oRows(strKey) = New Object() {aOwn, 0D, New Decimal(lDays - 1) {}, New Decimal(lDays - 1) {}}
                               aKeys.Add(strKey)
                           End If
                           Return oRows(strKey)
                       End Function
            ' A movement before dFrom changes only the net opening: receipts add and issues
            ' subtract. Any other movement lands in the slot of its day offset; with dFrom on the
            ' 1st, a receipt on the 3rd at 14:00 goes to index 2 of the in array.
            Dim fAdd = Sub(aRow() As Object, dDate As Date, dQty As Decimal, bIn As Boolean)
                           If dDate < dFrom Then
                               aRow(1) = CDec(aRow(1)) + If(bIn, dQty, -dQty)
                           Else
                               Dim aDay() As Decimal = CType(aRow(If(bIn, 2, 3)), Decimal())
                               aDay(CInt((dDate.Date - dFrom).TotalDays)) += dQty
                           End If
                       End Sub
            For Each r As DataRow In oIn.Rows
                ' The own values follow the column order set up at 313: per line ID, code, receipt
                ' day, goods, name, customer and warehouse; per goods only the last four.
                Dim aOwn() As Object = If(bByLine, New Object() {r(0), r(1), m_objService.DB_MyDate(r(2)).Date, r(3), r(4), r(5), r(6)}, New Object() {r(3), r(4), r(5), r(6)})
                ' The goods key joins goods, customer and warehouse with tabs, and `& ""` turns a
                ' null field into an empty string. The goods name is not part of the key, so it
                ' never splits a row.
                Dim strKey As String = If(bByLine, CStr(r(0)), String.Join(vbTab, CStr(r(3) & ""), CStr(r(5) & ""), CStr(r(6) & "")))
                fAdd(fRow(strKey, aOwn), m_objService.DB_MyDate(r(2)), CDec(m_objService.SB_MyVal(r(7))), True)
            Next
            For Each r As DataRow In oOut.Rows
                ' By line, the key is the receipt line ID found through the pallet detail. By
                ' goods, the key is built like the receipt key.
                Dim strKey As String = If(bByLine, CStr(m_objService.SB_MyVal(r(0))), String.Join(vbTab, CStr(r(2) & ""), CStr(r(4) & ""), CStr(r(5) & "")))
                ' By line, an issue never creates a row. An issue whose receipt line was not read,
                ' for instance one excluded by strInSQL, is dropped.
                If bByLine AndAlso Not oRows.ContainsKey(strKey) Then Continue For
                ' By goods, an issue can create a row of its own. With no receipts, its opening or
                ' daily stock goes negative.
                fAdd(fRow(strKey, New Object() {r(2), r(3), r(4), r(5)}), m_objService.DB_MyDate(r(1)), CDec(m_objService.SB_MyVal(r(6))), False)
            Next

            Dim oTable As New DataTable
            For Each strCol As String In If(bByLine, {"InItemID", "InMainCode", "InMainDate", "MaterialNo", "MaterialNameC", "CustomerNo", "WareHouseNo"},
                                               {"MaterialNo", "MaterialNameC", "CustomerNo", "WareHouseNo"})
                ' InItemID is typed Integer and InMainDate Date. Every other own column is a
                ' String.
                oTable.Columns.Add(strCol, If(strCol = "InItemID", GetType(Integer), If(strCol = "InMainDate", GetType(Date), GetType(String))))
            Next
            ' Totals and averages exist only for goods rows.
            If Not bByLine Then
                For Each strCol As String In {"TotalIn", "TotalOut", "AvgIn", "AvgOut", "AvgStock"}
                    oTable.Columns.Add(strCol, GetType(Decimal))
                Next
            End If
            ' OpenStock is the net movement before dFrom. Without bByDay it is the last column.
            oTable.Columns.Add("OpenStock", GetType(Decimal))
            If bByDay Then
                For i As Integer = 0 To lDays - 1
                    ' Each day adds three columns, In, Out and Stock, each suffixed with the day
                    ' as yyyyMMdd.
                    Dim strDay As String = dFrom.AddDays(i).ToString("yyyyMMdd")
                    oTable.Columns.Add("In" & strDay, GetType(Decimal))
                    oTable.Columns.Add("Out" & strDay, GetType(Decimal))
                    oTable.Columns.Add("Stock" & strDay, GetType(Decimal))
                Next
            End If
            For Each strKey As String In aKeys
                Dim aRow() As Object = oRows(strKey)
                Dim aDayIn() As Decimal = CType(aRow(2), Decimal()), aDayOut() As Decimal = CType(aRow(3), Decimal())
                Dim dStock As Decimal = CDec(aRow(1)), dTotalIn As Decimal = 0, dTotalOut As Decimal = 0, dStockSum As Decimal = 0
                Dim aVals As New List(Of Object)(CType(aRow(0), Object()))
                Dim aDays As New List(Of Object)
                For i As Integer = 0 To lDays - 1
                    ' Stock starts at the opening value and adds each day's net. dStockSum sums
                    ' the end-of-day stocks for AvgStock.
                    dStock += aDayIn(i) - aDayOut(i)
                    dTotalIn += aDayIn(i) : dTotalOut += aDayOut(i) : dStockSum += dStock
                    aDays.AddRange({aDayIn(i), aDayOut(i), dStock})
                Next
                ' A row with zero opening and no movement in the range is left out. This includes
                ' one whose earlier receipts and issues cancel out.
                If CDec(aRow(1)) = 0 AndAlso dTotalIn = 0 AndAlso dTotalOut = 0 Then Continue For
                If Not bByLine Then
                    ' The averages divide by the number of days, at least 1 so an empty range
                    ' cannot divide by zero. For example, 10 received over 3 days gives an AvgIn
                    ' of 3.3333, rounded to 4 places.
                    Dim n As Decimal = Math.Max(lDays, 1)
                    aVals.AddRange({dTotalIn, dTotalOut, Math.Round(dTotalIn / n, 4), Math.Round(dTotalOut / n, 4), Math.Round(dStockSum / n, 4)})
                End If
                ' The values are added in column order, so aVals(i) belongs to oTable.Columns(i).
                aVals.Add(CDec(aRow(1)))
                If bByDay Then aVals.AddRange(aDays)
                For i As Integer = 0 To aVals.Count - 1
                    ' Missing values become "" in String columns and DBNull elsewhere, so each one
                    ' fits its column type.
                    If aVals(i) Is Nothing OrElse IsDBNull(aVals(i)) Then aVals(i) = If(oTable.Columns(i).DataType Is GetType(String), CObj(""), DBNull.Value)
                Next
                oTable.Rows.Add(aVals.ToArray())
            Next
            ' The flag is true only for per-line tables, whose first column is InItemID.
            bFirstColKey = bByLine
            Return oTable
        End Function
    End Class
End Namespace
