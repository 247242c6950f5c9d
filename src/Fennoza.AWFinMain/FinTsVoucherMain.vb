Namespace Global.Fennoza.AWFinMain
    ''' <summary>
    ''' Posts what a voucher writes off to the books: each fee written off on it (a FinVoucherFee line with an
    ''' AccountID) goes to the receivable or payable subject (system values 10802, 10803) and the money side
    ''' to the bank subject (10804); and keeps the fee accounts' written-off amounts in line with the vouchers.
    ''' </summary>
    Public Class FinTsVoucherMain
        Private m_objService As AWSysBase.SysServer
        Public Property ErrorMessage As String = ""

        ' VouFromType of the lines this class writes: a written-off fee, the money side.
        Private Const FROM_FEE As Integer = 1, FROM_BANK As Integer = 2

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' Posts voucher lVoucherID: a written-off receivable is credited to the receivable subject, a payable
        ''' debited to the payable subject, in local money (the amount x the fee's rate) with the fee's party,
        ''' cost center, branch and department; one bank line in the voucher's currency takes the difference, so
        ''' the voucher balances; the voucher's debit and credit totals follow.
        ''' </summary>
        Public Function MakeVoucher(ByVal lVoucherID As Integer) As Boolean
            ErrorMessage = ""
            Try
                Dim dtVou As DataTable = m_objService.DB_CmdTable("select coalesce(VInitCurrType, 0), coalesce(USDExchangRate, 0), coalesce(VoucherNote, '') from FinVoucher where VoucherID = ?", lVoucherID)
                If dtVou.Rows.Count = 0 Then ErrorMessage = "凭证不存在！" : Return False
                Dim strRecv As String = m_objService.DB_GetSystemValue(10802), strPay As String = m_objService.DB_GetSystemValue(10803)
                Dim dDebit As Decimal = 0, dCredit As Decimal = 0
                For Each r As DataRow In m_objService.DB_CmdTable("select f.VoucherFeeID, coalesce(f.FeeAmount, 0), coalesce(a.CreditDebitType, 0), coalesce(a.ExchangeRate, 0), coalesce(a.CurrencyType, 0)," &
                        " coalesce(a.FeeObjectNo, ''), coalesce(a.Costcenter, ''), coalesce(a.DepartmentNo, ''), coalesce(a.SectionNo, '') from FinVoucherFee f inner join SvcAccount a on a.AccountID = f.AccountID" &
                        " where f.VoucherID = ? and f.AccountID > 0", lVoucherID).Rows
                    Dim dRate As Decimal = If(CDec(r(3)) > 0, CDec(r(3)), 1D)
                    Dim dLocal As Decimal = Math.Round(CDec(r(1)) * dRate, 2)
                    ' A receivable written off is credited, a payable debited; a negative amount goes to the other side.
                    Dim bCredit As Boolean = (CInt(r(2)) = 1) = (dLocal >= 0)
                    If bCredit Then dCredit += Math.Abs(dLocal) Else dDebit += Math.Abs(dLocal)
                    m_objService.DB_CmdTable("update FinVoucherFee set FinFeeTypeNo = ?, VouDebitFee = ?, VouCreditFee = ?, VouExchRate = ?, CurrencyType = ?, VouObjectNo = ?," &
                        " VouCostCenterNo = ?, VouDepartmentNo = ?, VouSessionNo = ?, VouFromType = ?, FeeNote = coalesce(nullif(FeeNote, ''), '核销费用') where VoucherFeeID = ?",
                        If(CInt(r(2)) = 1, strRecv, strPay), If(bCredit, 0D, Math.Abs(dLocal)), If(bCredit, Math.Abs(dLocal), 0D), dRate, CInt(r(4)),
                        CStr(r(5)), CStr(r(6)), CStr(r(7)), CStr(r(8)), FROM_FEE, CInt(r(0)))
                Next
                m_objService.DB_CmdTable("delete from FinVoucherFee where VoucherID = ? and VouFromType = ?", lVoucherID, FROM_BANK)
                If dDebit <> dCredit Then
                    Dim dRate As Decimal = If(CInt(dtVou.Rows(0)(0)) = 0 OrElse CDec(dtVou.Rows(0)(1)) <= 0, 1D, CDec(dtVou.Rows(0)(1)))
                    Dim dDiff As Decimal = dCredit - dDebit
                    m_objService.DB_CmdTable("insert into FinVoucherFee (VoucherID, AccountID, FinFeeTypeNo, CurrencyType, VouExchRate, FeeAmount, VouFeeAmount, VouDebitFee, VouCreditFee, FeeNote, VouFromType, MakingPersonNo, MakingDate)" &
                        " values (?, 0, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", lVoucherID, m_objService.DB_GetSystemValue(10804), CInt(dtVou.Rows(0)(0)), dRate,
                        Math.Round(Math.Abs(dDiff) / dRate, 2), Math.Round(Math.Abs(dDiff) / dRate, 2), Math.Max(dDiff, 0D), Math.Max(-dDiff, 0D),
                        If(CStr(dtVou.Rows(0)(2)) = "", "收付款", CStr(dtVou.Rows(0)(2))), FROM_BANK, m_objService.LG_GetParaStr(AWSysBase.SysConst.SysParaID_Emp), Now)
                End If
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
            Dim oVoucher As New FinVoucher
            oVoucher.SetService(m_objService)
            If oVoucher.SetVoucherCreditDebitAmount(lVoucherID) Then Return True
            ErrorMessage = oVoucher.ErrorMessage
            Return False
        End Function

        ''' <summary>
        ''' Brings the fee accounts written off on the vouchers strVoucherSQL selects (conditions on FinVoucher,
        ''' " and ...") in line with all their voucher lines: the written-off amount is the lines' sum, written
        ''' off in full once it reaches the fee's amount. strPeriod and dDate say which close asks.
        ''' </summary>
        Public Function MakeACCToVoucherOVer(ByVal strPeriod As String, ByVal dDate As Date, ByVal strVoucherSQL As String) As Boolean
            ErrorMessage = ""
            Dim dt As DataTable = m_objService.DB_ExecSelectSQLTable("select distinct FinVoucherFee.AccountID from FinVoucherFee inner join FinVoucher on FinVoucher.VoucherID = FinVoucherFee.VoucherID" &
                " where FinVoucherFee.AccountID > 0 " & strVoucherSQL, False)
            If dt Is Nothing Then ErrorMessage = "凭证条件不正确！" : Return False
            Try
                For Each r As DataRow In dt.Rows
                    m_objService.DB_CmdTable("update SvcAccount set OverFeeAmount = t.s, OverFlag = case when abs(t.s) >= abs(coalesce(TotalFeeAmount, 0)) then 1 else 0 end" &
                        " from (select coalesce(sum(FeeAmount), 0) s from FinVoucherFee where AccountID = ?) t where AccountID = ?", CInt(r(0)), CInt(r(0)))
                Next
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
