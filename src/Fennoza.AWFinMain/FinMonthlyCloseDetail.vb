Namespace Global.Fennoza.AWFinMain
    ''' <summary>
    ''' The balances of the books carried from month to month (table FinMonthlyCloseDetail): the rows of
    ''' CloseYear/CloseMonth are the balances at the start of that month, one per subject (CloseFinItem), helper
    ''' accounts and currency, in the subject's own direction (CloseFinItemDRType: MTFinItem.FinItemCDType, 0
    ''' debit, else credit), in local money (CloseAmount) and in the currency (CloseInitAmount).
    ''' </summary>
    Public Class FinMonthlyCloseDetail
        Private m_objService As AWSysBase.SysServer
        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' Carries month strPeriod (yyyyMM; empty: the last closed month, system value 10801) forward: the
        ''' balances at the start of the next month are those at the start of strPeriod plus what the vouchers
        ''' dated in it post (FunJournaling.PostingsSQL); they replace what the next month held.
        ''' </summary>
        Public Function FinMonthlyClosenew(ByVal strPeriod As String) As Boolean
            ErrorMessage = ""
            If String.IsNullOrEmpty(strPeriod) Then strPeriod = m_objService.DB_GetSystemValue(FinVoucher.SET_CLOSE_MONTH)
            If Not FinVoucher.IsPeriod(strPeriod) Then
                ErrorMessage = "账期格式不正确！"
                Return False
            End If
            Dim strNext As String = FinVoucher.NextPeriod(strPeriod)
            Dim dStart As Date = FinVoucher.PeriodStart(strPeriod)
            Dim strOpen As String = "coalesce(CloseFinItem, '') k1, coalesce(CloseDepartment, '') k2, coalesce(CloseSession, '') k3, coalesce(CloseUser, '') k4," &
                " coalesce(CloseCostCenter, '') k5, coalesce(CloseObject, '') k6, coalesce(FinItemProjectType, '') k7, coalesce(CloseCurrType, 0) k8," &
                " coalesce(CloseInitAmount, 0) InitAmt, coalesce(CloseAmount, 0) Amt"
            Try
                m_objService.DB_CmdTable("delete from FinMonthlyCloseDetail where CloseYear = ? and CloseMonth = ?", Left(strNext, 4), Right(strNext, 2))
                m_objService.DB_CmdTable("insert into FinMonthlyCloseDetail (CloseYear, CloseMonth, CloseFinItem, CloseDepartment, CloseSession, CloseUser, CloseCostCenter," &
                    " CloseObject, FinItemProjectType, CloseCurrType, CloseFinItemDRType, CloseInitAmount, CloseAmount)" &
                    " select ?, ?, k1, k2, k3, k4, k5, k6, k7, k8, coalesce((select FinItemCDType from MTFinItem where FinItemNo = k1), 0), sum(InitAmt), sum(Amt) from (" &
                    " select " & strOpen & " from FinMonthlyCloseDetail where CloseYear = ? and CloseMonth = ?" &
                    " union all select FinFeeTypeNo, VouDepartmentNo, VouSessionNo, VouUserNo, VouCostCenterNo, VouObjectNo, ProjectType, CurrencyType, SideInit, SideAmt from (" &
                    FunJournaling.PostingsSQL & " and FinVoucher.VoucherDate >= ? and FinVoucher.VoucherDate < ?) p" &
                    ") u group by k1, k2, k3, k4, k5, k6, k7, k8",
                    Left(strNext, 4), Right(strNext, 2), Left(strPeriod, 4), Right(strPeriod, 2), dStart, dStart.AddMonths(1))
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End Function
    End Class
End Namespace
