Namespace Global.Fennoza.AWFinMain
    ''' <summary>
    ''' The books as the balance and subject pages read them: the balances carried into a month
    ''' (FinMonthlyCloseDetail) and the postings of the vouchers (FinVoucherFee lines with a subject, local
    ''' money in VouDebitFee / VouCreditFee, the currency amount FeeAmount on the side the line posts to). A
    ''' balance is kept in its subject's direction (MTFinItem.FinItemCDType: 0 debit, else credit).
    ''' </summary>
    Public Class FunJournaling
        Private m_objService As AWSysBase.SysServer
        Public Property ErrorMessage As String = ""

        ''' <summary>The postings, one row per voucher line with a subject; callers add " and ..." conditions on
        ''' FinVoucher and FinVoucherFee. SideInit / SideAmt: the line in its subject's direction.</summary>
        Friend Const PostingsSQL As String = "select FinVoucher.VoucherID, FinVoucher.VoucherCode, FinVoucher.VoucherDate, FinVoucherFee.VoucherFeeID," &
            " FinVoucherFee.FinFeeTypeNo, coalesce(FinVoucherFee.FeeNote, '') FeeNote, coalesce(FinVoucherFee.VouDepartmentNo, '') VouDepartmentNo," &
            " coalesce(FinVoucherFee.VouSessionNo, '') VouSessionNo, coalesce(FinVoucherFee.VouUserNo, '') VouUserNo, coalesce(FinVoucherFee.VouCostCenterNo, '') VouCostCenterNo," &
            " coalesce(FinVoucherFee.VouObjectNo, '') VouObjectNo, cast(coalesce(FinVoucherFee.FinItemProjectType, 0) as varchar) ProjectType," &
            " coalesce(FinVoucherFee.CurrencyType, 0) CurrencyType, coalesce(FinVoucherFee.VouExchRate, 0) VouExchRate," &
            " coalesce(FinVoucherFee.VouDebitFee, 0) VouDebitFee, coalesce(FinVoucherFee.VouCreditFee, 0) VouCreditFee," &
            " case when coalesce(FinVoucherFee.VouDebitFee, 0) <> 0 then coalesce(FinVoucherFee.FeeAmount, 0) else 0 end DebitInit," &
            " case when coalesce(FinVoucherFee.VouDebitFee, 0) <> 0 then 0 else coalesce(FinVoucherFee.FeeAmount, 0) end CreditInit," &
            " coalesce(MTFinItem.FinItemCDType, 0) CDType," &
            " case when (coalesce(FinVoucherFee.VouDebitFee, 0) <> 0) = (coalesce(MTFinItem.FinItemCDType, 0) = 0) then 1 else -1 end * coalesce(FinVoucherFee.FeeAmount, 0) SideInit," &
            " case when coalesce(MTFinItem.FinItemCDType, 0) = 0 then 1 else -1 end * (coalesce(FinVoucherFee.VouDebitFee, 0) - coalesce(FinVoucherFee.VouCreditFee, 0)) SideAmt" &
            " from FinVoucherFee inner join FinVoucher on FinVoucher.VoucherID = FinVoucherFee.VoucherID" &
            " left join MTFinItem on MTFinItem.FinItemNo = FinVoucherFee.FinFeeTypeNo where coalesce(FinVoucherFee.FinFeeTypeNo, '') <> ''"

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>The balance sheet by first-level subject (its first four characters): see Balances.</summary>
        Public Function getYE(ByVal strCloseSQL As String, ByVal strVoucherSQL As String) As DataTable
            Return Balances(strCloseSQL, strVoucherSQL, "left(k, 4)")
        End Function

        ''' <summary>The balance sheet by subject: see Balances.</summary>
        Public Function getYEdetail(ByVal strCloseSQL As String, ByVal strVoucherSQL As String) As DataTable
            Return Balances(strCloseSQL, strVoucherSQL, "k")
        End Function

        ''' <summary>
        ''' Per subject and currency: code, name, direction, currency, the opening balance (the carried rows
        ''' strCloseSQL selects), the debits and credits of the postings strVoucherSQL selects and the closing
        ''' balance, each in the currency and in local money.
        ''' </summary>
        Private Function Balances(ByVal strCloseSQL As String, ByVal strVoucherSQL As String, ByVal strKey As String) As DataTable
            Dim dt As DataTable = m_objService.DB_ExecSelectSQLTable("select " & strKey & " Item, c, sum(oi) oi, sum(oa) oa, sum(di) di, sum(da) da, sum(ci) ci, sum(ca) ca from (" &
                " select coalesce(CloseFinItem, '') k, coalesce(CloseCurrType, 0) c, coalesce(CloseInitAmount, 0) oi, coalesce(CloseAmount, 0) oa, 0 di, 0 da, 0 ci, 0 ca" &
                " from FinMonthlyCloseDetail where 1 = 1 " & strCloseSQL &
                " union all select FinFeeTypeNo, CurrencyType, 0, 0, DebitInit, VouDebitFee, CreditInit, VouCreditFee from (" & PostingsSQL & " " & strVoucherSQL & ") p" &
                ") t group by " & strKey & ", c order by 1, 2", False)
            Dim oOut As New DataTable
            For Each strCol As String In {"FinItemNo", "FinItemNameC", "Direction", "Currency", "OpenInit", "OpenAmount", "DebitInit", "DebitAmount", "CreditInit", "CreditAmount", "CloseInit", "CloseAmount"}
                oOut.Columns.Add(strCol, GetType(Object))
            Next
            If dt Is Nothing Then Return oOut
            For Each r As DataRow In dt.Rows
                Dim strItem As String = m_objService.SB_MyTrim(r("Item"))
                Dim aSub() As String = Subject(strItem)
                Dim lCD As Integer = CInt(aSub(0))
                Dim a() As Decimal = {Num(r("oi")), Num(r("oa")), Num(r("di")), Num(r("da")), Num(r("ci")), Num(r("ca"))}
                Dim lSign As Integer = If(lCD = 0, 1, -1)
                oOut.Rows.Add(strItem, aSub(1), If(lCD = 0, "借", "贷"), CurrencyName(CInt(Num(r("c")))),
                              a(0), a(1), a(2), a(3), a(4), a(5), a(0) + lSign * (a(2) - a(4)), a(1) + lSign * (a(3) - a(5)))
            Next
            Return oOut
        End Function

        ''' <summary>
        ''' The ledger of the subjects the conditions select: per subject an opening row (the carried rows
        ''' strCloseSQL selects), each posting strVoucherSQL selects in date order with the running balance, the
        ''' other subjects of its voucher and its helper accounts, and a row of the period's totals.
        ''' </summary>
        Public Function getKMYE(ByVal strCloseSQL As String, ByVal strVoucherSQL As String) As DataTable
            Dim oOut As New DataTable
            For Each strCol As String In {"VoucherDate", "FinItemNo", "VoucherCode", "FeeNote", "ExchRate", "Currency", "DebitInit", "DebitAmount", "CreditInit", "CreditAmount",
                                          "Direction", "BalanceInit", "BalanceAmount", "OtherItems", "CostCenter", "ObjectNo", "DepartmentNo", "SectionNo", "UserNo", "ProjectType"}
                oOut.Columns.Add(strCol, GetType(Object))
            Next
            Dim dtOpen As DataTable = m_objService.DB_ExecSelectSQLTable("select coalesce(CloseFinItem, '') Item, sum(coalesce(CloseInitAmount, 0)) oi, sum(coalesce(CloseAmount, 0)) oa" &
                " from FinMonthlyCloseDetail where 1 = 1 " & strCloseSQL & " group by coalesce(CloseFinItem, '')", False)
            Dim dtPost As DataTable = m_objService.DB_ExecSelectSQLTable("select p.*, (select string_agg(distinct o.FinFeeTypeNo, ',') from FinVoucherFee o where o.VoucherID = p.VoucherID and o.FinFeeTypeNo <> p.FinFeeTypeNo) OtherItems" &
                " from (" & PostingsSQL & " " & strVoucherSQL & ") p order by FinFeeTypeNo, VoucherDate, VoucherID, VoucherFeeID", False)
            If dtOpen Is Nothing OrElse dtPost Is Nothing Then Return oOut
            Dim aItems As New SortedSet(Of String)(StringComparer.Ordinal)
            For Each r As DataRow In dtOpen.Rows : aItems.Add(CStr(r("Item"))) : Next
            For Each r As DataRow In dtPost.Rows : aItems.Add(CStr(r("FinFeeTypeNo"))) : Next
            For Each strItem As String In aItems
                Dim lSign As Integer = If(Subject(strItem)(0) = "0", 1, -1)
                Dim strDir As String = If(lSign = 1, "借", "贷")
                Dim dBalInit As Decimal = 0, dBal As Decimal = 0
                For Each r As DataRow In dtOpen.Select("Item = '" & strItem.Replace("'", "''") & "'")
                    dBalInit += Num(r("oi")) : dBal += Num(r("oa"))
                Next
                oOut.Rows.Add("", strItem, "", "期初余额", "", "", 0D, 0D, 0D, 0D, strDir, dBalInit, dBal)
                Dim aSum(3) As Decimal
                For Each r As DataRow In dtPost.Select("FinFeeTypeNo = '" & strItem.Replace("'", "''") & "'")
                    Dim a() As Decimal = {Num(r("DebitInit")), Num(r("VouDebitFee")), Num(r("CreditInit")), Num(r("VouCreditFee"))}
                    For i As Integer = 0 To 3 : aSum(i) += a(i) : Next
                    dBalInit += Num(r("SideInit")) : dBal += Num(r("SideAmt"))
                    oOut.Rows.Add(Format(r("VoucherDate"), "yyyy-MM-dd"), strItem, r("VoucherCode"), r("FeeNote"), CStr(Num(r("VouExchRate"))), CurrencyName(CInt(Num(r("CurrencyType")))),
                                  a(0), a(1), a(2), a(3), strDir, dBalInit, dBal, r("OtherItems"), r("VouCostCenterNo"), r("VouObjectNo"), r("VouDepartmentNo"),
                                  r("VouSessionNo"), r("VouUserNo"), r("ProjectType"))
                Next
                oOut.Rows.Add("", strItem, "", "本期合计", "", "", aSum(0), aSum(1), aSum(2), aSum(3), strDir, dBalInit, dBal)
            Next
            Return oOut
        End Function

        ''' <summary>Of subject strItem (MTFinItem): its direction (FinItemCDType: 0 debit, else credit) and name.</summary>
        Private Function Subject(ByVal strItem As String) As String()
            Dim dt As DataTable = m_objService.DB_CmdTable("select coalesce(FinItemCDType, 0), coalesce(FinItemNameC, '') from MTFinItem where FinItemNo = ?", strItem & "")
            If dt.Rows.Count = 0 Then Return New String() {"0", ""}
            Return New String() {If(CInt(dt.Rows(0)(0)) = 0, "0", "1"), CStr(dt.Rows(0)(1))}
        End Function

        Private Function CurrencyName(ByVal lCurr As Integer) As String
            Dim dt As DataTable = m_objService.DB_CmdTable("select Language0 from SysConst where ConstTypeID = 61 and ConstValue = ?", lCurr)
            Return If(dt.Rows.Count = 0, CStr(lCurr), m_objService.SB_MyTrim(dt.Rows(0)(0)))
        End Function

        Private Function Num(ByVal o As Object) As Decimal
            Return Math.Round(CDec(m_objService.SB_MyVal(o)), 2)
        End Function
    End Class
End Namespace
