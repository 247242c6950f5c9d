Imports NPOI.HSSF.UserModel

Namespace Global.Tatium.AWWMSMain
    ''' <summary>A statement of account (SvcCheckNote) as a workbook: all its fee lines, or its storage fees.</summary>
    Public Class WMSFunExpExcel
        ''' <summary>
        ''' This class does not inherit WMSFunReport, so it keeps its own service. SetService must
        ''' be called before either Make method, since both use the service directly.
        ''' </summary>
        Private m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Every fee line of statement lCheckNoteID: the order or warehouse bill it is on, the fee, side, currency and amounts.</summary>
        Public Function MakeExpCheckNote(ByRef bk As HSSFWorkbook, ByVal lCheckNoteID As Integer, ByRef strOutFileName As String) As Boolean
            ' An empty extra condition keeps every line of the statement. Coalesce takes the
            ' receipt code, else the outbound code, else the order bill code.
            Return MakeBook(bk, lCheckNoteID, strOutFileName, "CheckNote", {"单号", "结算对象", "费用名称", "收付", "币种", "单价", "数量", "金额"},
                "Select coalesce(im.InMainCode, om.OutMainCode, b.OrderBillCode), a.FeeObjectNo, a.FeeTypeNo, a.CreditDebitType, a.CurrencyType, a.UnitPrice, a.Unit, a.TotalFeeAmount", "")
        End Function

        ''' <summary>The storage fees of statement lCheckNoteID: its lines charged on receipts and issues, with their dates.</summary>
        Public Function MakeExpStockFee(ByRef bk As HSSFWorkbook, ByVal lCheckNoteID As Integer, ByRef strOutFileName As String) As Boolean
            ' The extra condition keeps only lines whose fee row points to a receipt or an issue.
            ' Lines with no fee row have a null InMainID and OutMainID, so the comparisons fail
            ' and those lines drop out.
            Return MakeBook(bk, lCheckNoteID, strOutFileName, "StockFee", {"单号", "日期", "费用名称", "单价", "数量", "金额"},
                "Select coalesce(im.InMainCode, om.OutMainCode), coalesce(im.InMainDate, om.OutMainDate), a.FeeTypeNo, a.UnitPrice, a.Unit, a.TotalFeeAmount",
                " And (f.InMainID>0 Or f.OutMainID>0)")
        End Function

        Private Function MakeBook(ByRef bk As HSSFWorkbook, ByVal lCheckNoteID As Integer, ByRef strOutFileName As String, ByVal strSheet As String,
                                  ByVal aHead() As String, ByVal strSelect As String, ByVal strWhere As String) As Boolean
            ' A missing statement gives no rows, so its code becomes an empty string.
            Dim oNote As DataTable = m_objService.DB_CmdTable("Select CheckNoteCode From SvcCheckNote Where CheckNoteID=?", lCheckNoteID)
            Dim strCode As String = If(oNote.Rows.Count > 0, m_objService.SB_MyTrim(oNote.Rows(0)(0)), "")
            ' For example, statement 12 with no code gives StockFee_12.xls, and a code of CN001
            ' gives CheckNote_CN001.xls.
            strOutFileName = strSheet & "_" & If(strCode = "", CStr(lCheckNoteID), strCode) & ".xls"
            bk = New HSSFWorkbook()
            ' The extra condition is added right after the statement-ID test, so it must begin
            ' with " And". The single placeholder takes lCheckNoteID. An account with several fee
            ' rows gives one sheet row per fee row, in detail-ID order.
            FunCheckReport.WriteSheet(bk, strSheet, aHead, m_objService.DB_CmdTable(strSelect & " From SvcCheckNoteDetail d Inner Join SvcAccount a On a.AccountID=d.AccountID " &
                "Left Join SvcOrderFee f On f.AccountID=a.AccountID Left Join SvcOrderBill b On b.OrderBillID=a.OrderBillID " &
                "Left Join WMSInMain im On im.InMainID=f.InMainID Left Join WMSOutMain om On om.OutMainID=f.OutMainID Where d.CheckNoteID=?" & strWhere &
                " Order By d.CheckNoteDetailID", lCheckNoteID))
            ' The result is True whenever no exception was thrown.
            Return True
        End Function
    End Class
End Namespace
