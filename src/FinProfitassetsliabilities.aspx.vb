Imports System.Data.SqlClient
Imports System.Text
Imports AWSysBase.AWAGlobal
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Partial Public Class FinProfitassetsliabilities
    Inherits AWWebSvrCtl.SysPageBase
    Public lSql As String
    Public lTSQL As String


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Write("<script>window.close();</script>")
        Dim fsread As System.IO.FileStream = System.IO.File.OpenRead(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase.ToString & "SysExclTemple\资产负债利润表.xls")
        Dim hssfworkbook As HSSFWorkbook = New HSSFWorkbook(fsread)
        fsread.Close()
        lSql = Request("MatchSQL")
        ImPortExcel(lSql, hssfworkbook)
        ImPortExcel1(lSql, hssfworkbook)

        Dim filename As String = "资产负债利润表.xls"
        If hssfworkbook Is Nothing Then
            Return
        End If

        Try
            Response.Clear()
            Response.ContentType = "application/x-excel"
            Response.ContentEncoding = Encoding.GetEncoding("GB2312")
            Response.AddHeader("Content-Disposition", "attachment;filename=" & System.Web.HttpUtility.UrlEncode(filename, Encoding.UTF8))
            hssfworkbook.Write(Response.OutputStream)
            Response.Flush()
            Response.SuppressContent = True
            Context.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            G_objService.Sys_WriteDebug("ex", ex.Message)
        End Try

        hssfworkbook = Nothing

    End Sub

    ' The lines of the two statements: "caption|side|subjects" sums the vouchers' lines on the subjects whose
    ' codes start with those given (side D: debit less credit, C: credit less debit); "caption|=formula" is
    ' worked out of other lines ({0} is the column). Row 0 holds the title, row 1 the column heads.
    Private Shared ReadOnly s_aBalanceLines() As String = {
        "货币资金|D|1001,1002,1012", "应收账款|D|1122", "预付账款|D|1123", "其他应收款|D|1221", "存货|D|1401,1403,1405,1406",
        "固定资产|D|1601,1602", "资产合计|=SUM({0}3:{0}8)",
        "短期借款|C|2001", "应付账款|C|2202", "预收账款|C|2203", "应付职工薪酬|C|2211", "应交税费|C|2221", "其他应付款|C|2241",
        "负债合计|=SUM({0}10:{0}15)",
        "实收资本|C|4001", "资本公积|C|4002", "盈余公积|C|4101", "未分配利润|C|4103,4104,6", "所有者权益合计|=SUM({0}17:{0}20)",
        "负债和所有者权益总计|={0}16+{0}21"}
    Private Shared ReadOnly s_aProfitLines() As String = {
        "营业收入|C|6001,6051", "营业成本|D|6401,6402", "税金及附加|D|6403", "销售费用|D|6601", "管理费用|D|6602", "财务费用|D|6603",
        "投资收益|C|6111", "营业利润|={0}3-{0}4-{0}5-{0}6-{0}7-{0}8+{0}9",
        "营业外收入|C|6301", "营业外支出|D|6711", "利润总额|={0}10+{0}11-{0}12", "所得税费用|D|6801", "净利润|={0}13-{0}14"}

    ''' <summary>The balance sheet (sheet 0) of month strAttSQL (yyyyMM; this month when it is none): each line's
    ''' balance at the start of the year and at the end of the month.</summary>
    Private Sub ImPortExcel(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim dStart As Date = PeriodStart(strAttSQL)
        Dim dYear As New Date(dStart.Year, 1, 1)
        FillStatement(oWork, 0, "资产负债表 " & Format(dStart, "yyyy-MM"), {"项目", "年初数", "期末数"}, s_aBalanceLines,
                      {#1/1/1900#, #1/1/1900#}, {dYear, dStart.AddMonths(1)})
    End Sub

    ''' <summary>The profit statement (sheet 1) of month strAttSQL (yyyyMM; this month when it is none): each line
    ''' for the month and for the year up to its end.</summary>
    Private Sub ImPortExcel1(ByVal strAttSQL As String, ByRef oWork As HSSFWorkbook)
        Dim dStart As Date = PeriodStart(strAttSQL)
        FillStatement(oWork, 1, "利润表 " & Format(dStart, "yyyy-MM"), {"项目", "本月数", "本年累计数"}, s_aProfitLines,
                      {dStart, New Date(dStart.Year, 1, 1)}, {dStart.AddMonths(1), dStart.AddMonths(1)})
    End Sub

    Private Shared Function PeriodStart(ByVal strAttSQL As String) As Date
        If Fennoza.AWFinMain.FinVoucher.IsPeriod(strAttSQL) Then Return Fennoza.AWFinMain.FinVoucher.PeriodStart(strAttSQL)
        Return New Date(Today.Year, Today.Month, 1)
    End Function

    ''' <summary>Writes the title, the heads and the lines of a statement to sheet lSheet; value column i sums the
    ''' vouchers dated from aFrom(i) up to (not on) aTo(i).</summary>
    Private Sub FillStatement(ByVal oWork As HSSFWorkbook, ByVal lSheet As Integer, ByVal strTitle As String, ByVal aHeads() As String,
                              ByVal aLines() As String, ByVal aFrom() As Date, ByVal aTo() As Date)
        Dim oSheet As ISheet = oWork.GetSheetAt(lSheet)
        Dim oNumber As ICellStyle = oWork.CreateCellStyle()
        oNumber.DataFormat = HSSFDataFormat.GetBuiltinFormat("0.00")
        oSheet.CreateRow(0).CreateCell(0).SetCellValue(strTitle)
        Dim oRow As IRow = oSheet.CreateRow(1)
        For i As Integer = 0 To aHeads.Length - 1
            oRow.CreateCell(i).SetCellValue(aHeads(i))
        Next
        For r As Integer = 0 To aLines.Length - 1
            Dim a() As String = aLines(r).Split("|"c)
            oRow = oSheet.CreateRow(r + 2)
            oRow.CreateCell(0).SetCellValue(a(0))
            For c As Integer = 0 To aFrom.Length - 1
                Dim oCell As ICell = oRow.CreateCell(c + 1)
                If a(1).StartsWith("=") Then
                    oCell.SetCellFormula(String.Format(a(1).Substring(1), ChrW(AscW("B"c) + c)))
                Else
                    oCell.SetCellValue(SubjectSum(a(2), a(1) = "C", aFrom(c), aTo(c)))
                End If
                oCell.CellStyle = oNumber
            Next
        Next
        oSheet.ForceFormulaRecalculation = True
    End Sub

    ''' <summary>What the voucher lines on the subjects strCodes (codes they start with) dated from dFrom up to dTo
    ''' come to: debit less credit, or credit less debit when bCredit.</summary>
    Private Function SubjectSum(ByVal strCodes As String, ByVal bCredit As Boolean, ByVal dFrom As Date, ByVal dTo As Date) As Double
        Dim aArgs As New List(Of Object) From {dFrom, dTo}
        Dim aLike As New List(Of String)
        For Each strCode As String In strCodes.Split(","c)
            aLike.Add("f.FinFeeTypeNo like ?")
            aArgs.Add(strCode & "%")
        Next
        Dim oTable As DataTable = G_objService.DB_CmdTable("select coalesce(sum(coalesce(f.VouDebitFee, 0) - coalesce(f.VouCreditFee, 0)), 0) from FinVoucherFee f" &
            " join FinVoucher v on v.VoucherID = f.VoucherID where v.VoucherDate >= ? and v.VoucherDate < ? and (" & String.Join(" or ", aLike) & ")", aArgs.ToArray())
        Dim dSum As Double = G_objService.SB_MyVal(oTable.Rows(0)(0))
        Return If(bCredit, -dSum, dSum)
    End Function

End Class
