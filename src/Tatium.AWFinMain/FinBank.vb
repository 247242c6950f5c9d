Namespace Global.Tatium.AWFinMain
    ''' <summary>Bank cash book rules: the written-off and reserved totals of a slip (FinBankCash)
    ''' follow its detail lines (FinBankCashDtl): a line posted to a voucher (VoucherID &gt; 0) is
    ''' written off, a line not yet posted (VoucherID &lt;= 0) only reserves its amount.</summary>
    Public Class FinBank
        Private m_objService As AWSysBase.SysServer

        Public Property ErrorMessage As String

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Sets OccupyAmount of slip lBankCashID to the sum of its unposted lines; False when
        ''' that exceeds what is left of the slip (BankAmount - OverFeeAmount) or on a database error.</summary>
        Public Function ChangeOccany(ByVal lBankCashID As Integer) As Boolean
            If Not Exec("update FinBankCash set OccupyAmount = coalesce((select sum(FeeAmount) from FinBankCashDtl d where d.BankCashID = FinBankCash.BankCashID and coalesce(d.VoucherID, 0) <= 0), 0) where BankCashID = ?", lBankCashID) Then Return False
            Return Not ExceedsSlip(lBankCashID)
        End Function

        ''' <summary>Recomputes both totals of slip lBankCashID from its lines, where it has any.</summary>
        Public Function RecalculateBankCash(ByVal lBankCashID As Integer) As Boolean
            Return Exec("update FinBankCash set OverFeeAmount = t.OverAmt, OccupyAmount = t.OccAmt from (select sum(case when coalesce(VoucherID, 0) > 0 then FeeAmount else 0 end) OverAmt, sum(case when coalesce(VoucherID, 0) <= 0 then FeeAmount else 0 end) OccAmt from FinBankCashDtl where BankCashID = ? having count(*) > 0) t where BankCashID = ?", lBankCashID, lBankCashID)
        End Function

        Private Function ExceedsSlip(ByVal lBankCashID As Integer) As Boolean
            Return m_objService.DB_CmdTable("select BankCashID from FinBankCash where BankCashID = ? and coalesce(OccupyAmount, 0) > coalesce(BankAmount, 0) - coalesce(OverFeeAmount, 0)", lBankCashID).Rows.Count > 0
        End Function

        Private Function Exec(ByVal strSQL As String, ParamArray args() As Object) As Boolean
            Try
                m_objService.DB_CmdTable(strSQL, args)
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
