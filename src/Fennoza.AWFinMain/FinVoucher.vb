Namespace Global.Fennoza.AWFinMain
    ''' <summary>A receipt/payment voucher against which accounts are written off (table FinVoucher,
    ''' key VoucherID).</summary>
    Public Class FinVoucher
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>Kinds of voucher (FinVoucher.VoucherType, constant type 9001805).</summary>
        Public Enum VoucherTypeConst
            vt_Receipt = 0
            vt_Payment = 1
        End Enum

        Public Sub New()
            MyBase.New("FinVoucher", "VoucherID")
        End Sub

        Public Property VoucherID As Integer
        Public Property VoucherCode As String
        Public Property SubVoucherCode As String
        Public Property VoucherType As Integer
        Public Property VoucherStatus As Integer
        Public Property VoucherBizType As Integer
        Public Property VoucherFinType As Integer
        Public Property VoucherObjNo As String
        Public Property VoucherBankNo As String
        Public Property VoucherDate As Date
        Public Property VoucherNote As String
        Public Property VCdtDbtType As Integer
        Public Property VInitCurrType As Integer
        Public Property VInitFeeAmount As Decimal
        Public Property USDExchangRate As Decimal
        Public Property VPayFeeAmount As Decimal
        Public Property VOverFeeAmount As Decimal
        Public Property VOverCode As String
        Public Property VOverFlag As Integer
        Public Property VOverDate As Date
        Public Property VOverPersonNo As String
        Public Property VPayMakeAmount As Decimal
        Public Property VPayMakeCreditAmount As Decimal
        Public Property VBankFeeAmount As Decimal
        Public Property VBankFeeCurrType As Integer
        Public Property VBalanceType As Integer
        Public Property VConfirmFlag As Integer
        Public Property VConfirmDate As Date
        Public Property VConfirmPersonNo As String
        Public Property ISFMSFlag As Integer
        Public Property ISWMSFlag As Integer
        Public Property ISTMSFlag As Integer
        Public Property DepartmentNo As String
        Public Property SectionNo As String
        Public Property VCurrType As Integer
        Public Property VPayType As Integer
        Public Property PrePayAmount As Decimal
        Public Property ExchLostAmount As Decimal
        Public Property Taxpayment As Decimal
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property LastPersonNo As String
        Public Property LastDate As Date

        ''' <summary>Confirms voucher lVoucherID as finished (VoucherStatus 1, VConfirmFlag 1, by the
        ''' login user, now). A voucher already confirmed is refused.</summary>
        Public Function SetVoucherFinish(ByVal lVoucherID As Integer) As Boolean
            If Not LoadFromDB(lVoucherID) Then
                If ErrorMessage = "" Then ErrorMessage = "凭证不存在！"
                Return False
            End If
            If VConfirmFlag = 1 Then
                ErrorMessage = "凭证已确认完成！"
                Return False
            End If
            VoucherStatus = 1
            VConfirmFlag = 1
            VConfirmDate = Now
            VConfirmPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            Return SaveToDB()
        End Function
        ''' <summary>A new voucher number (flow-number rule 14); lType is the voucher kind the caller
        ''' numbers for, all kinds share the one sequence.</summary>
        Public Function FlowNo(ByVal lType As Integer) As String
            Return m_objService.FL_GenerateFlowNo(AWSysBase.SysConst.SysFlowNoConstants.VoucherCode, "")
        End Function

        ''' <summary>Checks the date given for a voucher: it must be filled in and after the books' close date (system value 10800).</summary>
        Public Function GetVouDate(ByVal dVouDate As Date, ByVal lType As Integer) As Boolean
            If dVouDate.Year <= 1900 Then
                ErrorMessage = "请输入凭证日期！"
                Return False
            End If
            Dim strClose As String = m_objService.DB_GetSystemValue(SET_CLOSE_DATE)
            If IsDate(strClose) AndAlso dVouDate <= CDate(strClose) Then
                ErrorMessage = "凭证日期在已关账期间，禁止登账！"
                Return False
            End If
            Return True
        End Function

        ''' <summary>Whether voucher lVoucherID may still be changed: not once written off or confirmed.</summary>
        Public Function ISChange(ByVal lVoucherID As Integer) As Boolean
            Dim dt As DataTable = m_objService.DB_CmdTable("select coalesce(VOverFlag, 0) VOverFlag, coalesce(VConfirmFlag, 0) VConfirmFlag from FinVoucher where VoucherID = ?", lVoucherID)
            If dt.Rows.Count = 0 Then
                ErrorMessage = "凭证不存在！"
                Return False
            End If
            If CInt(dt.Rows(0)("VOverFlag")) = 1 OrElse CInt(dt.Rows(0)("VConfirmFlag")) = 1 Then
                ErrorMessage = "凭证已销账或已确认，不能修改！"
                Return False
            End If
            Return True
        End Function

        ''' <summary>Sets the voucher's debit and credit totals (VPayMakeAmount, VPayMakeCreditAmount) to the sums
        ''' of its lines (FinVoucherFee.VouDebitFee, VouCreditFee).</summary>
        Public Function SetVoucherCreditDebitAmount(ByVal lVoucherID As Integer) As Boolean
            Return Exec("update FinVoucher set VPayMakeAmount = coalesce((select sum(VouDebitFee) from FinVoucherFee f where f.VoucherID = FinVoucher.VoucherID), 0), VPayMakeCreditAmount = coalesce((select sum(VouCreditFee) from FinVoucherFee f where f.VoucherID = FinVoucher.VoucherID), 0) where VoucherID = ?", lVoucherID)
        End Function

        ''' <summary>Runs strSQL with its parameters; False with the error in ErrorMessage when it fails.</summary>
        Private Function Exec(ByVal strSQL As String, ByVal ParamArray aArgs() As Object) As Boolean
            Try
                m_objService.DB_CmdTable(strSQL, aArgs)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>Copies voucher lVoucherID and its lines into a new voucher with a new number, not
        ''' written off nor confirmed, made by the login user now; lNewKey is its key.</summary>
        Public Function CopyFin(ByVal lVoucherID As Integer, ByRef lNewKey As Integer) As Boolean
            If Not LoadFromDB(lVoucherID) Then
                If ErrorMessage = "" Then ErrorMessage = "凭证不存在！"
                Return False
            End If
            VoucherID = 0
            ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.sysStCreateNew
            VoucherCode = FlowNo(VoucherType)
            VOverFlag = 0 : VOverDate = Nothing : VOverPersonNo = ""
            VConfirmFlag = 0 : VConfirmDate = Nothing : VConfirmPersonNo = ""
            VoucherStatus = 0
            MakingPersonNo = m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp)
            MakingDate = Now
            If Not SaveToDB() Then Return False
            lNewKey = VoucherID
            Try
                Dim aCols As New List(Of String)
                For Each r As DataRow In m_objService.DB_CmdTable("select column_name from information_schema.columns where table_schema = current_schema() and table_name = 'finvoucherfee' and column_name not in ('voucherfeeid', 'voucherid') order by ordinal_position").Rows
                    aCols.Add(CStr(r(0)))
                Next
                Dim strCols As String = String.Join(", ", aCols)
                m_objService.DB_CmdTable("insert into FinVoucherFee (VoucherID" & If(aCols.Count > 0, ", " & strCols, "") & ") select ?" & If(aCols.Count > 0, ", " & strCols, "") & " from FinVoucherFee where VoucherID = ? order by VoucherFeeID", lNewKey, lVoucherID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
        ''' <summary>What is still open on the accounts strAccIDs (comma separated AccountIDs), in the
        ''' voucher's currency lCurrType at its rate dExchRate, signed by the voucher's side lCdtDbtType:
        ''' an account of another currency is converted through its own rate, one of the other side counts
        ''' negative.</summary>
        Public Function CheckAccTotalWithoutOver(ByVal strAccIDs As String, ByVal lCurrType As Integer, ByVal dExchRate As Decimal, ByVal lCdtDbtType As Integer) As Decimal
            Dim dTotal As Decimal = 0
            For Each strID As String In Split(strAccIDs, ",")
                Dim lID As Integer
                If Not Integer.TryParse(Trim(strID), lID) Then Continue For
                Dim dt As DataTable = m_objService.DB_CmdTable("select coalesce(TotalFeeAmount, 0) - coalesce(OverFeeAmount, 0), coalesce(CurrencyType, 0), coalesce(ExchangeRate, 0), coalesce(CreditDebitType, 0) from SvcAccount where AccountID = ?", lID)
                If dt.Rows.Count = 0 Then Continue For
                dTotal += ToVoucherAmount(CDec(dt.Rows(0)(0)), CInt(dt.Rows(0)(1)), CDec(dt.Rows(0)(2)), CInt(dt.Rows(0)(3)), lCurrType, dExchRate, lCdtDbtType)
            Next
            Return dTotal
        End Function

        ''' <summary>Writes dOverAmount (in the account's currency) of account lAccountID off on voucher
        ''' lVoucherID on dCommitDate: a voucher line (FinVoucherFee) records it, the account's OverFeeAmount
        ''' grows by it (OverFlag 1 once nothing is left open) and the voucher's VOverFeeAmount becomes the
        ''' sum of its written-off lines, each in the voucher's currency and side.</summary>
        Public Function MakeAccountOver(ByVal lVoucherID As Integer, ByVal lAccountID As Integer, ByVal dOverAmount As Decimal, ByVal dCommitDate As Date) As Boolean
            Try
                Dim dtAcc As DataTable = m_objService.DB_CmdTable("select coalesce(CurrencyType, 0), coalesce(ExchangeRate, 0), coalesce(CreditDebitType, 0) from SvcAccount where AccountID = ?", lAccountID)
                Dim dtVou As DataTable = m_objService.DB_CmdTable("select coalesce(VInitCurrType, 0), coalesce(USDExchangRate, 0), coalesce(VCdtDbtType, 0) from FinVoucher where VoucherID = ?", lVoucherID)
                If dtAcc.Rows.Count = 0 OrElse dtVou.Rows.Count = 0 Then
                    ErrorMessage = "销账失败：费用或凭证不存在！"
                    Return False
                End If
                Dim dVou As Decimal = ToVoucherAmount(dOverAmount, CInt(dtAcc.Rows(0)(0)), CDec(dtAcc.Rows(0)(1)), CInt(dtAcc.Rows(0)(2)), CInt(dtVou.Rows(0)(0)), CDec(dtVou.Rows(0)(1)), CInt(dtVou.Rows(0)(2)))
                m_objService.DB_CmdTable("insert into FinVoucherFee (VoucherID, AccountID, FeeAmount, VouFeeAmount, MakingPersonNo, MakingDate) values (?, ?, ?, ?, ?, ?)", lVoucherID, lAccountID, dOverAmount, dVou, m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp), Now)
                m_objService.DB_CmdTable("update SvcAccount set OverFeeAmount = coalesce(OverFeeAmount, 0) + ?, OverDate = ?, OverFlag = case when abs(coalesce(OverFeeAmount, 0) + ?) >= abs(coalesce(TotalFeeAmount, 0)) then 1 else 0 end where AccountID = ?", dOverAmount, dCommitDate, dOverAmount, lAccountID)
                m_objService.DB_CmdTable("update FinVoucher set VOverFeeAmount = coalesce((select sum(VouFeeAmount) from FinVoucherFee f where f.VoucherID = FinVoucher.VoucherID and f.AccountID > 0), 0) where VoucherID = ?", lVoucherID)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        Private Shared Function ToVoucherAmount(ByVal dAmount As Decimal, ByVal lAccCurr As Integer, ByVal dAccRate As Decimal, ByVal lAccSide As Integer, ByVal lVouCurr As Integer, ByVal dVouRate As Decimal, ByVal lVouSide As Integer) As Decimal
            If lAccCurr <> lVouCurr Then dAmount = dAmount * dAccRate / If(dVouRate = 0, 1D, dVouRate)
            If lAccSide <> lVouSide Then dAmount = -dAmount
            Return dAmount
        End Function

#Region "closing the books"
        ' System values of the closed books: 10801 the last closed month (yyyyMM), 10800 the end of it.
        Friend Const SET_CLOSE_DATE As Integer = 10800, SET_CLOSE_MONTH As Integer = 10801

        ''' <summary>
        ''' Closes month strZhangQi (yyyyMM), the one after the last closed month: the fees made up to its end
        ''' are closed (SvcAccount.FinCloseFlag 1) and it becomes the last closed month (system values 10801,
        ''' 10800), so no voucher is posted into it any more (GetVouDate).
        ''' </summary>
        Public Function MakeGuanZhang(ByVal dStart As Date, ByVal strZhangQi As String) As Boolean
            Dim strLast As String = m_objService.DB_GetSystemValue(SET_CLOSE_MONTH)
            If Not IsPeriod(strZhangQi) Then ErrorMessage = "账期格式不正确！" : Return False
            If strLast <> "" AndAlso String.CompareOrdinal(strZhangQi, strLast) <= 0 Then ErrorMessage = "账期" & strZhangQi & "已关账！" : Return False
            If IsPeriod(strLast) AndAlso strZhangQi <> NextPeriod(strLast) Then ErrorMessage = "请先关账" & NextPeriod(strLast) & "！" : Return False
            Return CloseFees(strZhangQi) AndAlso SetClosed(strZhangQi)
        End Function

        ''' <summary>Opens the last closed month strZhangQi again: its fees and the later ones are open, the
        ''' balances its close carried into the next month are dropped and the month before is the last closed.</summary>
        Public Function CancelGuanZhang(ByVal strZhangQi As String) As Boolean
            If strZhangQi <> m_objService.DB_GetSystemValue(SET_CLOSE_MONTH) OrElse Not IsPeriod(strZhangQi) Then
                ErrorMessage = "只能取消最后关账的账期！"
                Return False
            End If
            Dim strNext As String = NextPeriod(strZhangQi)
            Return Exec("update SvcAccount set FinCloseFlag = 0 where FinCloseFlag = 1 and MakingDate >= ?", PeriodStart(strZhangQi)) AndAlso
                Exec("delete from FinMonthlyCloseDetail where CloseYear = ? and CloseMonth = ?", Left(strNext, 4), Right(strNext, 2)) AndAlso
                SetClosed(Format(PeriodStart(strZhangQi).AddMonths(-1), "yyyyMM"))
        End Function

        ''' <summary>Closes the closed month strZhangQi again: fees made in it since are closed and the balances
        ''' of each month from it to the last closed one are carried forward anew.</summary>
        Public Function ResetGuanZhang(ByVal dStart As Date, ByVal strZhangQi As String) As Boolean
            Dim strLast As String = m_objService.DB_GetSystemValue(SET_CLOSE_MONTH)
            If Not IsPeriod(strZhangQi) OrElse strLast = "" OrElse String.CompareOrdinal(strZhangQi, strLast) > 0 Then
                ErrorMessage = "账期" & strZhangQi & "未关账！"
                Return False
            End If
            If Not CloseFees(strLast) Then Return False
            Dim oClose As New FinMonthlyCloseDetail
            oClose.SetService(m_objService)
            Dim strPeriod As String = strZhangQi
            Do While String.CompareOrdinal(strPeriod, strLast) <= 0
                If Not oClose.FinMonthlyClosenew(strPeriod) Then ErrorMessage = oClose.ErrorMessage : Return False
                strPeriod = NextPeriod(strPeriod)
            Loop
            Return True
        End Function

        Private Function CloseFees(ByVal strZhangQi As String) As Boolean
            Return Exec("update SvcAccount set FinCloseFlag = 1 where coalesce(FinCloseFlag, 0) = 0 and MakingDate < ?", PeriodStart(strZhangQi).AddMonths(1))
        End Function

        Private Function SetClosed(ByVal strZhangQi As String) As Boolean
            Try
                SetSystemValue(SET_CLOSE_MONTH, "已结账月份", strZhangQi)
                SetSystemValue(SET_CLOSE_DATE, "关账日期", Format(PeriodStart(strZhangQi).AddMonths(1).AddSeconds(-1), "yyyy-MM-dd HH:mm:ss"))
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function

        Private Sub SetSystemValue(ByVal lIdx As Integer, ByVal strDescription As String, ByVal strValue As String)
            If m_objService.DB_CmdTable("update SystemSet set SetValue = ? where SetIndex = ? returning SetIndex", strValue, lIdx).Rows.Count = 0 Then
                m_objService.DB_CmdTable("insert into SystemSet (SetIndex, SetDescription, SetValue) values (?, ?, ?)", lIdx, strDescription, strValue)
            End If
        End Sub

        ''' <summary>Whether strPeriod is a month yyyyMM.</summary>
        Friend Shared Function IsPeriod(ByVal strPeriod As String) As Boolean
            Return Regex.IsMatch(strPeriod & "", "^\d{4}(0[1-9]|1[0-2])$")
        End Function

        Friend Shared Function PeriodStart(ByVal strPeriod As String) As Date
            Return New Date(CInt(Left(strPeriod, 4)), CInt(Right(strPeriod, 2)), 1)
        End Function

        Friend Shared Function NextPeriod(ByVal strPeriod As String) As String
            Return Format(PeriodStart(strPeriod).AddMonths(1), "yyyyMM")
        End Function
#End Region
    End Class
End Namespace
