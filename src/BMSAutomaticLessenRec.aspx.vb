' Writes off one or more invoices against a bank cash entry. Page_Load reads the invoice and bank
' cash IDs from the request on every load. Only on the first load does it check the invoices,
' build a voucher note, work out their outstanding total, prefill the amount and keep that total
' in ViewState. The save button re-checks the amount and calls DoSave. DoSave creates a voucher
' and spreads the amount over the invoices' account rows. It also updates the bank cash detail row
' and header as each charge succeeds.
Imports System.Text.RegularExpressions

Partial Class BMSAutomaticLessenRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected oVoucher As New Fennoza.AWFinMain.FinVoucher
    Protected oinv As New Tatium.AWFinMain.SvcInvoice
    Protected bancash As New Tatium.AWFinMain.FinBankCash
    ''' <summary>
    ''' Set from the request on every load, postbacks included, so DoSave sees the same invoice list
    ''' the dialog was opened with; lbankcashdtlID is only filled inside DoSave.
    ''' </summary>
    Dim strInvID As String = ""
    Dim linvoID As Integer = 0
    Public lbankcashmoney As Decimal = 0
    Public lbankcashID As Integer = 0
    Public lbankcashdtlID As Integer = 0
    '页面加载
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oinv.SetService(G_objService)
        bancash.SetService(G_objService)
        ' SafeIdList keeps only all-digit entries, so strInvID can be pasted into the IN lists
        ' below; linvoID is the first ID in that list.
        strInvID = SafeIdList(Trim(Request("invoIDs")))
        linvoID = Val(G_objService.SB_SeperateGetItem(strInvID, 0, ","))
        lbankcashmoney = Val(Request("bankcashmoney"))
        lbankcashID = Val(Request("bankcashID"))
        ' All validation and prefilling happen on the first request only; a postback skips them
        ' and relies on ViewState and the posted control values.
        If Not IsPostBack Then
            If lbankcashID > 0 Then
                bancash.LoadFromDB(lbankcashID)
                If linvoID > 0 Then
                    ' Any account row with FirstSHFlag=0 on a selected invoice blocks the whole
                    ' write-off (the alert reports unaudited invoices).
                    Dim stra As String = " select InvoiceID from  svcaccount "
                    stra &= "   inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where  FirstSHFlag=0 and  SvcInvoice.InvoiceID in(" & strInvID & ") "
                    Dim dta As DataTable = G_objService.DB_ExecSelectSQLTable(stra, False)
                    If dta IsNot Nothing Then
                        If dta.Rows.Count > 0 Then
                            Response.Write("<script>alert('所选发票有未审核发票，不允许销账'); parent.G_DialogClose();</script>")
                            Exit Sub
                        End If
                    End If
                    If G_objService.SB_SeperateGetCount(strInvID, ",") > 1 Then
                        ' FOR XML PATH joins the distinct codes as "/A1/B2", STUFF drops the
                        ' leading slash to give "A1/B2", and the CONVERT caps the text at 500
                        ' characters.
                        Dim str As String = "select  STUFF(CONVERT(VARCHAR(500), ( SELECT distinct '/' +   rtrim(InvoiceCode) FROM   SvcInvoice  where SvcInvoice.InvoiceID in(" & strInvID & ")  FOR XML PATH(''))), 1, 1, '') note"
                        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(str, False)
                        If dt IsNot Nothing Then
                            If dt.Rows.Count > 0 Then
                                txtVoucherNote.Value = "多发票销账，发票流水为：" & Trim(dt.Rows(0).Item(0).ToString) & "以及销账流水单据为：" & bancash.BankCashCode
                            End If
                        End If
                    Else
                        If oinv.LoadFromDB(Val(G_objService.SB_SeperateGetItem(linvoID, 0, ","))) Then
                            txtVoucherNote.Value = "发票流水：" & oinv.InvoiceCode & "以及销账流水单据为：" & bancash.BankCashCode
                        End If

                    End If

                    Dim invmoney As Decimal = 0
                    ' Grouping by customer name and credit/debit type returns one row when all
                    ' invoices share both. A second row means they differ, and the write-off is
                    ' refused.
                    Dim strb As String = " select SvcInvoice.ObjectName,SvcInvoice.CreditDebitType,SUM(case when InvoID>0 then svcaccount.totalfeeamount-svcaccount.overfeeamount else 0 end)inmoney from  svcaccount "
                    strb &= "   inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where SvcInvoice.InvoiceID in(" & strInvID & ") group by SvcInvoice.ObjectName,SvcInvoice.CreditDebitType"
                    Dim dtb As DataTable = G_objService.DB_ExecSelectSQLTable(strb, False)
                    If dtb.Rows.Count > 0 Then
                        If dtb.Rows.Count > 1 Then
                            Response.Write("<script>alert('所选发票中客户不是同一个或收付类型不同，请检查后重新选择！'); parent.G_DialogClose();</script>")
                            Exit Sub
                        End If
                        ' inmoney is the sum of TotalFeeAmount-OverFeeAmount over the invoices'
                        ' account rows, i.e. what is still open.
                        invmoney = dtb.Rows(0).Item("inmoney").ToString
                    Else
                        Response.Write("<script>alert('所选发票中，无可销账金额'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    ' Example: open total 80 with bank amount 100 fails the third check, because
                    ' 80-100 < 0. Open total 0 is accepted only with bank amount 0.
                    If invmoney < 0 Then
                        Response.Write("<script>alert('销账错误，不可销负数金额，请与正数金额挂靠一起销账'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    If invmoney = 0 And lbankcashmoney <> 0 Then
                        Response.Write("<script>alert('销账错误，可销账金额为0，请将占用金额清空，按照抵用0金额重新勾选销账！'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    If invmoney > 0 And (invmoney - lbankcashmoney) < 0 Then
                        Response.Write("<script>alert('所选发票的可销账金额比占用金额小，请修改占用金额，或重新勾选发票以到达发票可销金额大于或等于占用金额！'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    nmOverFeeAmount.Value = lbankcashmoney
                    ' Read back by BtnSave_ServerClick to allow a zero amount when the open total
                    ' was itself 0.
                    ViewState("InvMoney") = invmoney

                    dtCommitDate.Value = Now()
                Else
                    Response.Write("<script>alert('无效数据，请检查'); parent.G_DialogClose();</script>")
                    Exit Sub
                End If
            Else
                Response.Write("<script>alert('未检测到有效的银行流水单，请检查后在处理！'); parent.G_DialogClose();</script>")
                Exit Sub
            End If

        Else

        End If
        ' Button caption and tooltip are loaded by numeric caption ID on every request.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    ''' <summary>
    ''' Splits on commas, trims each part and keeps it only if it is all digits. "12, x,7" becomes
    ''' "12,7", and input with no valid part gives an empty string.
    ''' </summary>
    Private Function SafeIdList(ByVal ids As String) As String
        Dim parts As New List(Of String)
        For Each p As String In Split(ids, ",")
            If Regex.IsMatch(Trim(p), "^[0-9]+$") Then parts.Add(Trim(p))
        Next
        Return Join(parts.ToArray(), ",")
    End Function

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        ' A zero amount is stopped here unless the invoices' outstanding total is 0 too (credits
        ' and charges that cancel out), which the load lets through to be settled at 0.
        If Val(nmOverFeeAmount.Value) = 0 And Not Equals(ViewState("InvMoney"), 0D) Then
            Response.Write("<script>alert('输入金额不正确，金额不能为0！'); </script>")
            Exit Sub
        End If
        DoSave()
    End Sub

    ''' <summary>
    ''' Loads the first invoice only for header data (customer, credit/debit type, system flags).
    ''' The amounts are spread over the account rows of every invoice in strInvID.
    ''' </summary>
    Private Function DoSave() As Boolean
        oinv.SetService(G_objService)

        If linvoID > 0 Then
            If oinv.LoadFromDB(linvoID) Then
                oVoucher.SetService(G_objService)
                oVoucher.ClearData(False)
                oVoucher.MakingDate = Now()
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.LastDate = Now()
                oVoucher.LastPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(100)
                oVoucher.VoucherDate = dtCommitDate.Value
                oVoucher.USDExchangRate = 1
                oVoucher.VoucherType = 5

                ' The voucher object is found by exact match on the invoice's customer name. CR/LF
                ' are removed, the name is trimmed and quotes are doubled; the first match's
                ' ObjectNo is used.
                Dim str As String = "select  * from mtobject where objectnamec='" & Replace(Trim(Replace(Replace(oinv.ObjectName, vbCr, ""), vbLf, "")), "'", "''") & "'"
                Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(str, False)
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        oVoucher.VoucherObjNo = dt.Rows(0)("ObjectNo").ToString
                    Else
                        Response.Write("<script>alert('请注意，该发票抬头未找到业务对象，请联系管理员！');parent.G_DialogClose(1); </script>")
                        Return False
                    End If
                Else
                    Response.Write("<script>alert('请注意，数据查询失败，请联系系统管理员！');parent.G_DialogClose(1); </script>")
                    Return False
                End If
                ' The same posted amount becomes both the voucher's initial and write-off amount.
                oVoucher.VInitFeeAmount = nmOverFeeAmount.Value
                oVoucher.VCdtDbtType = oinv.CreditDebitType
                oVoucher.VOverFeeAmount = nmOverFeeAmount.Value

                oVoucher.VoucherCode = G_objService.FL_GenerateFlowNo(14, "")
                oVoucher.VoucherNote = txtVoucherNote.Value
                oVoucher.ISTMSFlag = oinv.ISTMSFlag
                oVoucher.ISWMSFlag = oinv.ISWMSFlag
                oVoucher.ISFMSFlag = oinv.ISFMSFlag
                ' The occupancy detail row is looked up by amount, by the current user's parameter
                ' value and by having no voucher yet. The first match is taken, so two open rows
                ' with the same amount and user are not told apart.
                Dim stra As String = " select  * from FinBankCashDtl where FeeAmount='" & lbankcashmoney & "' and MakingPersonNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' and VoucherID<=0 "
                Dim dta As DataTable = G_objService.DB_ExecSelectSQLTable(stra, False)
                If dta IsNot Nothing Then
                    If dta.Rows.Count > 0 Then
                        lbankcashdtlID = dta.Rows(0).Item("BankCashDtlID").ToString
                    Else
                        Response.Write("<script>alert('未查询到占用明细，请确保点击过占用按钮！'); parent.G_DialogClose();</script>")
                        Return False
                    End If
                Else
                    Response.Write("<script>alert('查询占用明细错误，请联系管理员！！'); parent.G_DialogClose();</script>")
                    Return False
                End If
                ' Account rows are written off only after the voucher is saved, since each
                ' MakeAccountOver call needs its VoucherID.
                If oVoucher.SaveToDB() Then

                    ' Rows are ordered by invoice ID, then negative amounts first, then larger
                    ' absolute amounts first. Credits are used up before charges within each
                    ' invoice.
                    Dim strAcc As String = " select  (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount) moneys,* from  svcaccount "
                    strAcc &= " inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where svcaccount.invoiD>0 and SvcInvoice.InvoiceID in(" & strInvID & ")  " _
                     & " order by svcaccount.invoID,CASE WHEN svcaccount.TotalFeeAmount < 0 THEN 0 ELSE 1 END, ABS(svcaccount.TotalFeeAmount) desc"
                    Dim dtAcc As DataTable = G_objService.DB_ExecSelectSQLTable(strAcc, False)
                    If dtAcc.Rows.Count <= 0 Then
                        Response.Write("<script>alert('费用加载错误，请联系管理员'); parent.G_DialogClose(1);</script>")
                        Return False
                    End If
                    Dim errormsg As String = ""
                    Dim leftmoney As Decimal = 0 ''此时为可以登记到流水中的金额
                    Dim issaveend As Integer = 0
                    leftmoney = nmOverFeeAmount.Value
                    ' FeeAmount is zeroed before the loop and then grows by each successful
                    ' okmoney. It ends equal to what was actually written off, not the amount
                    ' typed.
                    G_objService.DB_ExecUpdateSQL(" Update FinBankCashDtl set FeeAmount=0  " & _
                                        " where BankCashdtlID=" & lbankcashdtlID, False)
                    ' Example with leftmoney 100 and moneys -20, 50, 90. Row 1 takes -20 and
                    ' leftmoney becomes 120. Row 2 takes 50, leaving 70. Row 3 is capped at 70,
                    ' leaving 0, and the next pass exits.
                    For i As Integer = 0 To dtAcc.Rows.Count - 1
                        ' The run ends once a row has brought leftmoney to 0. The bank
                        ' recalculation and OccupyAmount reset below still run.
                        If leftmoney = 0 And issaveend = 1 Then
                            Exit For
                        End If
                        Dim iscancon As Boolean = True
                        ' moneys is the row's open amount (TotalFeeAmount-OverFeeAmount). It is
                        ' capped to leftmoney only when leftmoney is the smaller positive, or the
                        ' larger negative, value.
                        Dim okmoney As Decimal = Val(dtAcc.Rows(i)("moneys").ToString) '费用金额
                        '如果可登记到流水中的金额比费用金额小，说明此费用未收足
                        If leftmoney < okmoney And leftmoney > 0 Then
                            ''进这里，说明数据在表中是根据负数优先处理，这里金额为正的时候，可销账金额肯定为正数，所以判断的时候也是正数
                            okmoney = leftmoney
                        ElseIf leftmoney > okmoney And leftmoney < 0 Then
                            ''进这里，说明数据在表中是根据正数优先处理，这里金额为正的时候，可销账金额肯定为负数数，所以判断的时候也是负数
                            okmoney = leftmoney
                        End If
                        ' leftmoney is reduced even when MakeAccountOver later fails. A failed
                        ' row's amount is not retried on later rows.
                        leftmoney = leftmoney - okmoney
                        If leftmoney = 0 Then issaveend = 1
                        ' A failed charge does not stop the loop. Its message is collected, and
                        ' the bank rows below are updated by okmoney only for charges that succeed.
                        iscancon = oVoucher.MakeAccountOver(oVoucher.VoucherID, Val(dtAcc.Rows(i)("AccountID").ToString), okmoney, dtCommitDate.Value)
                        If iscancon Then
                            G_objService.DB_ExecUpdateSQL(" Update FinBankCashDtl set VoucherID=" & oVoucher.VoucherID & ",FeeAmount=FeeAmount+" & okmoney & "  " & _
                                        "where BankCashdtlID=" & lbankcashdtlID, False)
                            ' The bank cash header's OverFeeAmount is increased in step with the
                            ' detail row, once per successful charge.
                            G_objService.DB_ExecUpdateSQL(" update  FinBankCash set OverFeeAmount=OverFeeAmount+" & okmoney & " where BankCashID=" & lbankcashID, False)
                        End If
                        If iscancon = False Then
                            errormsg &= oVoucher.ErrorMessage & "<br/> "
                        End If
                    Next
                    Dim bbank As New Tatium.AWFinMain.FinBank
                    bbank.SetService(G_objService)
                    ' Called after the loop whether or not any charge failed.
                    bbank.ChangeOccany(lbankcashID)
                    If errormsg = "" Then
                        ' OccupyAmount is cleared only when every charge succeeded. On any error,
                        ' the header keeps its occupied amount and the collected messages are
                        ' shown instead.
                        G_objService.DB_ExecUpdateSQL(" update  FinBankCash set OccupyAmount=0  where BankCashID=" & lbankcashID, False)
                        Response.Write("<script>alert('销账成功！');parent.G_DialogClose(1); </script>")
                        Return True
                    Else
                        Response.Write("<script>alert('销账错误，错误信息如下：<br/>" & errormsg & "！'); parent.G_DialogClose(1);</script>")
                        Return False
                    End If
                Else
                    Response.Write("<script>alert('凭证保存失败，请联系管理员！'); parent.G_DialogClose(1);</script>")
                    Return False
                End If
            Else
                Response.Write("<script>alert('发票加载失败，请联系管理员！'); parent.G_DialogClose(1);</script>")
                Return False
            End If
        Else
            Response.Write("<script>alert('无效数据，请检查'); parent.G_DialogClose(1);</script>")
            Return False
        End If
    End Function
End Class
