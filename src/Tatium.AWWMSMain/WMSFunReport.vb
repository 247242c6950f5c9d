Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Global.Tatium.AWWMSMain
    ''' <summary>Warehouse reports made as Excel workbooks.</summary>
    Public Class WMSFunReport
        ''' <summary>
        ''' The service is protected, so FunCheckReport uses the same service; it must be set before
        ''' any report is made.
        ''' </summary>
        Protected m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' The check sheet of an outbound pre-order (lOutPreMainID): one row per goods line, for
        ''' checking the goods picked. The file is named after the order's flow number and the EDI type.
        ''' </summary>
        Public Function MakeCheckReport(ByRef bk As HSSFWorkbook, ByVal lOutPreMainID As Integer, ByVal iEDIType As Integer, ByRef strOutFileName As String) As Boolean
            ' bk is ByRef and is replaced by this new workbook.
            bk = New HSSFWorkbook()
            Dim oSheet As ISheet = bk.CreateSheet("Check")
            Dim oMain As New WMSOutPreMain
            oMain.SetService(m_objService)
            oMain.LoadFromDB(lOutPreMainID)
            ' The file name falls back to the order ID when the flow number is empty. For example,
            ' order 57 with EDI type 1 gives Check_57_1.xls.
            strOutFileName = "Check_" & If(oMain.OutPreMainFlowNo = "", CStr(lOutPreMainID), oMain.OutPreMainFlowNo) & "_" & iEDIType & ".xls"
            ' There are five heads, but only two columns come from the query. The first three
            ' cells of each row repeat the order's own values.
            Dim aHead() As String = {"OutPreMainFlowNo", "PreOutCustomerNo", "WareHouseNo", "OutPreItemCargoNo", "OutPreItemQty"}
            Dim oRow As IRow = oSheet.CreateRow(0)
            For i As Integer = 0 To aHead.Length - 1
                oRow.CreateCell(i).SetCellValue(aHead(i))
            Next
            Dim oTable As DataTable = m_objService.DB_CmdTable("Select OutPreItemCargoNo, OutPreItemQty From WMSOutPreItem Where OutPreMainID=? Order By OutPreItemID", lOutPreMainID)
            ' An order with no items gives a sheet with only the head row.
            For r As Integer = 0 To oTable.Rows.Count - 1
                oRow = oSheet.CreateRow(r + 1)
                oRow.CreateCell(0).SetCellValue(oMain.OutPreMainFlowNo)
                oRow.CreateCell(1).SetCellValue(oMain.PreOutCustomerNo)
                oRow.CreateCell(2).SetCellValue(oMain.WareHouseNo)
                oRow.CreateCell(3).SetCellValue(CStr(oTable.Rows(r)(0)))
                ' The quantity is written as a number, so Excel can sum the column.
                oRow.CreateCell(4).SetCellValue(CDbl(oTable.Rows(r)(1)))
            Next
            Return True
        End Function
    End Class
End Namespace
