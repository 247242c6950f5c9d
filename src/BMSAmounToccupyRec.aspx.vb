' Lets the operator reserve ("occupy") part of one bank cash-flow record against the receivable
' invoices listed on the page. Each operator's reservation is one FinBankCashDtl row with
' VoucherID <= 0, keyed by BankCashID and MakingPersonNo. Page_Load checks the selected record,
' filters the invoice list to the record's counterparty, direction and currency, and shows the
' available and remaining amounts. The occupy and release buttons change that operator's row, then
' call FinBank.ChangeOccany to recompute the record and refresh the figures. ASP.NET runs
' Page_Load before either button handler, so the handlers overwrite the values Page_Load just set.
Imports AWWebSvrCtl
Imports Tatium.AWFinMain
Partial Public Class BMSAmounToccupyRec
    Inherits AWWebSvrCtl.SysPageBase
    Public strBankcash As String                '流水单号主账号
    Protected bancash As New Tatium.AWFinMain.FinBankCash                '流水单
    Protected oinv As New Tatium.AWFinMain.SvcInvoice                 '应收账单
    Public strKeyIDs As String = ""
    Public lKey As Integer
    Public lISZY As Integer   '是否已经占用 0=未占用，1=已占用
    ''' <summary>
    ''' Page_Load puts the error message here and sets lok to 1 when it stops early. On those early
    ''' exits the list filter and the amount fields are left unset.
    ''' </summary>
    Public eorr As String = ""
    Public BankCurrencys As String = "" '流水单币种
    Public lok As Integer = 0
    Public lback As Integer = 0   '控制 按钮执行是不再执行加载事件
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lKey = G_objService.SB_MyVal(Request("BankcashIDs"))    '流水单号主键
        BankCurrencys = G_objService.SB_MyTrim(Request("BankCurrencys"))
        bancash.SetService(G_objService)
        oinv.SetService(G_objService)
        Ctllistview1.IsCheckBox = True
        ' Sums BankAmount minus OverFeeAmount for each counterparty and direction. More than one
        ' resulting row means the selection mixes counterparties or directions, and the page
        ' rejects it.
        Dim strSqlC1 As String = "select  CdtDbtObjectNo,CdtDbtObjectName,CdtDbtType,sum(BankAmount-OverFeeAmount) BankAmount"
        strSqlC1 &= vbCrLf & " from FinBankCash where  BankCashID in(" & lKey & ")"
        strSqlC1 &= vbCrLf & " group  by CdtDbtObjectNo,CdtDbtType,CdtDbtObjectName"
        Dim dtC1 As DataTable = G_objService.DB_ExecSelectSQLTable(strSqlC1, False)
        ' Adds up the reserved amounts from every operator's detail row that has no voucher yet.
        ' This total is subtracted from the available amount below.
        Dim strKbank As String = "select  sum(FeeAmount) FeeAmount"
        strKbank &= vbCrLf & " from FinBankCashDtl where  BankCashID in(" & lKey & ")  and FinBankCashDtl.VoucherID<=0 "  '可用金额
        Dim dtkbank As DataTable = G_objService.DB_ExecSelectSQLTable(strKbank, False)
        If Not dtC1 Is Nothing Then
            If dtC1.Rows.Count > 0 Then
                If dtC1.Rows.Count > 1 Then
                    eorr = "请选择同一个收付款对象的流水单据，或同一收付方向的流水单据，您当前选择的数据有误，请检查！"
                    lok = 1
                    Exit Sub
                End If
                bancash.LoadFromDB(lKey)        '加载流水单
                ' A record whose usable start date is still in the future cannot be reserved yet.
                If bancash.Begindate > Now() Then
                    eorr = "该流水单的使用起始日期为" & bancash.Begindate & ",请选择该收付对象其他流水单据！"
                    lok = 1
                    Exit Sub
                End If
                ' The passed currency is looked up in SysConst. When a match is found, its
                ' ConstValue also restricts the invoices by CurrencyType. With no match, invoices
                ' of any currency are listed.
                Dim strSqlTyc As String = "select *from SysConst where ConvertIdx=61 and Language1='" & Replace(BankCurrencys, "'", "''") & "'"
                Dim dtbbc As DataTable = G_objService.DB_ExecSelectSQLTable(strSqlTyc, False)
                If dtbbc.Rows.Count > 0 Then
                    ' Line breaks are stripped from the invoice object name before it is compared
                    ' with the trimmed counterparty name. This lets names that differ only by a
                    ' stored CR/LF still match.
                    Ctllistview1.AttSQL = " and rEPLACE(SVCINVOICE.OBJECTNAME,char(13) +char(10),'')='" _
                        & Replace(Trim(dtC1.Rows(0)("CdtDbtObjectName").ToString), "'", "''") & "'" _
                          & " and SVCINVOICE.FirstSHFlag=1  and SvcInvoice.CurrencyType='" & G_objService.SB_MyTrim(dtbbc.Rows(0)("ConstValue")) & "' " _
                           & " and SvcInvoice.CreditDebitType=" & G_objService.SB_MyVal(dtC1.Rows(0)("CdtDbtType").ToString)

                Else
                    Ctllistview1.AttSQL = " and rEPLACE(SVCINVOICE.OBJECTNAME,char(13) +char(10),'')='" _
                        & Replace(Trim(dtC1.Rows(0)("CdtDbtObjectName").ToString), "'", "''") & "'" _
                          & " and SVCINVOICE.FirstSHFlag=1 " _
                           & " and SvcInvoice.CreditDebitType=" & G_objService.SB_MyVal(dtC1.Rows(0)("CdtDbtType").ToString)
                End If
            Else
                eorr = "数据查询有误，请联系管理员！"
                lok = 1
                Exit Sub
            End If
        Else
            eorr = "数据查询有误，请联系管理员！"
            lok = 1
            Exit Sub
        End If
        ' Worked example: BankAmount 1000 with OverFeeAmount 100 shows 900 available. If the
        ' unvouchered details hold 300, the remaining amount is 600.
        nmKYYE.Value = Format(Val(dtC1.Rows(0)("BankAmount").ToString), "0.00")
        '所有可用金额减去手续费
        nmSYJE.Value = Format((Val(dtC1.Rows(0)("BankAmount").ToString) - Val(dtkbank.Rows(0)("FeeAmount").ToString)), "0.00")

        ' The reserved-amount field is pre-filled only on the first request, from this operator's
        ' VoucherID = -1 row. On postback it keeps the value the user typed.
        If IsPostBack = False Then
            Dim strequal As String = "select * from   FinBankCashDtl where BankCashID='" & lKey & "' and VoucherID=-1 and  MakingPersonNo='" & G_objService.LG_GetParaStr(101) & "'  "
            Dim dtequal As DataTable = G_objService.DB_ExecSelectSQLTable(strequal, False)

            If dtequal.Rows.Count > 0 Then
                nmZYJE.Value = Format(Val(dtequal.Rows(0)("FeeAmount").ToString), "0.00")
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Upserts this operator's reservation row with the typed amount. ChangeOccany then decides
    ''' whether the record can carry the total reservation.
    ''' </summary>
    Private Sub BtnOccmouy_ServerClick(sender As Object, e As EventArgs) Handles BtnOccmouy.ServerClick
        lKey = G_objService.SB_MyVal(Request("BankcashIDs"))    '流水单号主键
        bancash.SetService(G_objService)
        Dim strsqlDtl As String = "select  * from FinBankCashDtl WHERE voucherID <=0 and makingPersonNo ='" & G_objService.LG_GetParaStr(101) & "' and bankcashID=" & lKey
        Dim dtldtl As DataTable = G_objService.DB_ExecSelectSQLTable(strsqlDtl, False)
        If Not dtldtl Is Nothing Then
            If dtldtl.Rows.Count > 0 Then
                ' Only the first matching row is updated, so each operator is expected to have at
                ' most one unvouchered row per record.
                Dim strupdatedtl As String = " Update FinBankCashDtl set feeamount=" & nmZYJE.Value & "  where BankCashDtlID=" & dtldtl.Rows(0)("BankCashDtlID").ToString
                G_objService.DB_ExecUpdateSQL(strupdatedtl, False)
            Else
                ' With no existing row, a new detail row is created, carrying the operator, the
                ' amount and the link to the bank record.
                Dim dtlbankdtl As New Tatium.AWFinMain.FinBankCashDtl
                dtlbankdtl.SetService(G_objService)
                dtlbankdtl.ClearData(False)
                dtlbankdtl.MakingDate = Now
                dtlbankdtl.MakingPersonNo = G_objService.LG_GetParaStr(101)
                dtlbankdtl.FeeAmount = nmZYJE.Value
                '和银行主账号关联
                dtlbankdtl.BankCashID = lKey
                dtlbankdtl.SaveToDB()
            End If
        Else
            Response.Write("<script>alert('请注意:未占用明细查询错误，请联系管理员！');</script>")
            Exit Sub
        End If
        '保存后，计算所有是否占用操作员不等于自己的金额
        Dim oBank As New Tatium.AWFinMain.FinBank
        oBank.SetService(G_objService)
        ' On success the record is reloaded so the displayed amounts include every operator's
        ' reservation. The fee lock flag is then set.
        If oBank.ChangeOccany(lKey) Then
            If bancash.LoadFromDB(lKey) = True Then
                nmKYYE.Value = Format(bancash.BankAmount - bancash.OverFeeAmount, "0.00")
                nmSYJE.Value = Format(bancash.BankAmount - bancash.OverFeeAmount - bancash.OccupyAmount, "0.00")
                ctLockFeeFlag.Value = 1
                lISZY = 1
            Else
                Response.Write("<script>alert('流水单加载失败，请截图联系管理员！');</script>")
            End If
        Else
            ' On failure the figures come from bancash, but bancash was loaded only in Page_Load.
            ' The typed amount is cleared and the lock is released so the user can enter a smaller
            ' amount.
            nmKYYE.Value = Format(bancash.BankAmount - bancash.OverFeeAmount, "0.00")
            nmSYJE.Value = Format(bancash.BankAmount - bancash.OverFeeAmount - bancash.OccupyAmount, "0.00")
            ctLockFeeFlag.Value = 0
            nmZYJE.Value = 0
            Response.Write("<script>alert('请注意,可能存在多人占用银行流水单，你输入的金额已经超过最大可用金额，请根据剩余金额重新输入占用金额！');</script>")
        End If
    End Sub

    ''' <summary>
    ''' Releases this operator's reservation and recomputes the record the same way the occupy
    ''' button does.
    ''' </summary>
    Private Sub BtnunOccmouy_ServerClick(sender As Object, e As EventArgs) Handles BtnUnOccmouy.ServerClick
        '解除占用按钮事件
        lKey = G_objService.SB_MyVal(Request("BankcashIDs"))    '流水单号主键
        bancash.SetService(G_objService)
        Dim strsqlDtl As String = "select  * from FinBankCashDtl WHERE voucherID <=0 and makingPersonNo ='" & G_objService.LG_GetParaStr(101) & "' and bankcashID=" & lKey
        Dim dtldtl As DataTable = G_objService.DB_ExecSelectSQLTable(strsqlDtl, False)

        If Not dtldtl Is Nothing Then

            If dtldtl.Rows.Count > 0 Then
                ' The row is kept with a zero amount instead of being deleted, so a later occupy
                ' updates this row again.
                Dim strupdatedtl As String = " Update FinBankCashDtl set feeamount=0 where BankCashDtlID=" & dtldtl.Rows(0)("BankCashDtlID").ToString
                G_objService.DB_ExecUpdateSQL(strupdatedtl, False)
            Else
                ' There is nothing to release when this operator has no unvouchered row, so the
                ' handler returns without a message.
                Exit Sub
            End If
        Else
            Response.Write("<script>alert('请注意:未占用明细查询错误，请联系管理员！');</script>")
            Exit Sub
        End If
        Dim oBank As New Tatium.AWFinMain.FinBank
        oBank.SetService(G_objService)
        If oBank.ChangeOccany(lKey) Then
            If bancash.LoadFromDB(lKey) = True Then
                nmKYYE.Value = bancash.BankAmount - bancash.OverFeeAmount
                nmSYJE.Value = bancash.BankAmount - bancash.OverFeeAmount - bancash.OccupyAmount
                nmZYJE.Value = 0
                ctLockFeeFlag.Value = 1
                lISZY = 1
            Else
                Response.Write("<script>alert('流水单加载失败，请截图联系管理员！');</script>")
                Exit Sub
            End If
        Else
            nmKYYE.Value = bancash.BankAmount - bancash.OverFeeAmount
            nmSYJE.Value = bancash.BankAmount - bancash.OverFeeAmount - bancash.OccupyAmount
            ctLockFeeFlag.Value = 0
            nmZYJE.Value = 0
            Response.Write("<script>alert('请注意,可能存在多人占用银行流水单，你输入的金额已经超过最大可用金额，请根据剩余金额重新输入占用金额！');</script>")
            Exit Sub
        End If
        ' Reached only when the release and the reload both succeed.
        lback = 1

    End Sub
End Class
