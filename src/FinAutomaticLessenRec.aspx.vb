' Writes off open account balances, either for a comma-separated list of check note IDs or for a
' list of invoice IDs taken from the query string. On first load, Page_Load checks the selection,
' then fills in the voucher note, the open invoiced amount and the total open amount. It rejects a
' selection that mixes customers or credit/debit types. On the save click, BtnSave_ServerClick
' re-reads the open invoiced amount through GetOpenInvoicedAmount and checks the entered amount
' against it. DoSave then creates one voucher and spreads the amount across the matching account
' rows, oldest first. Check note IDs take precedence: the invoice path runs only when the first
' check note ID is not positive, and results are reported as script alerts.
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports AWWebSvrCtl.CustomControls
Imports AWWebSvrCtl
Imports AWSysBase

Imports Fennoza.AWFinMain
Imports Tatium.AWFinMain
Partial Class FinAutomaticLessenRec
    Inherits SysPageBase
    ''' <summary>
    ''' Rebuilt from the query string on every request, postbacks included, so DoSave works on the
    ''' same list that Page_Load checked.
    ''' </summary>
    Dim strChkIDs As String = ""
    Dim dUnOverFee As Decimal = 0
    Protected oVoucher As New FinVoucher
    Protected ochk As New SvcCheckNote
    Protected oinv As New SvcInvoice
    ''' <summary>
    ''' First ID of the check note list; a positive value selects check-note mode in Page_Load,
    ''' GetOpenInvoicedAmount and DoSave alike.
    ''' </summary>
    Public lckeckID As Integer = 0
    Dim strInvID As String = ""
    ''' <summary>
    ''' First ID of the invoice list, consulted only when lckeckID is not positive.
    ''' </summary>
    Dim linvoID As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        strChkIDs = G_objService.SB_MyTrim(Request("ChecknoteIDs"))
        ' A list holding any character other than digits, commas and whitespace is discarded
        ' before it is spliced into the SQL IN clauses below.
        If Not IsSafeIDList(strChkIDs) Then strChkIDs = ""
        ochk.SetService(G_objService)
        oinv.SetService(G_objService)
        lckeckID = Val(G_objService.SB_SeperateGetItem(strChkIDs, 0, ","))

        strInvID = Trim(Request("invoIDs"))
        If Not IsSafeIDList(strInvID) Then strInvID = ""
        linvoID = Val(G_objService.SB_SeperateGetItem(strInvID, 0, ","))
        ' Validation and prefill run only on the first request; a postback skips straight to the
        ' caption setup at the end.
        If Not Page.IsPostBack Then
            If lckeckID > 0 Then
                ' With several notes the voucher note cites only the first ID; with one note it
                ' uses that note's flow code.
                If G_objService.SB_SeperateGetCount(strChkIDs, ",") > 1 Then
                    txtVoucherNote.Value = "多对账销账，对账ID为：" & lckeckID
                Else
                    If ochk.LoadFromDB(Val(G_objService.SB_SeperateGetItem(lckeckID, 0, ","))) Then
                        txtVoucherNote.Value = "对账流水：" & ochk.CheckNoteFlowCode
                    End If
                End If
                Dim sql As String
                Dim dt As DataTable
                Dim iCount As Integer
                Dim j As Integer
                iCount = G_objService.SB_SeperateGetCount(strChkIDs, ",")
                ' Every listed note that loads must have a nonzero FinishFlag; one unfinished note
                ' raises an alert, closes the dialog and ends the load.
                For j = 1 To iCount
                    If ochk.LoadFromDB(Val(G_objService.SB_SeperateGetItem(strChkIDs, j, ","))) Then
                        If ochk.FinishFlag = 0 Then
                            Response.Write("<script>alert('所选对账单中有未完成的对账单，不允许销账！'); parent.G_DialogClose();</script>")
                            Exit Sub
                        End If
                    End If
                Next
                '--------可销核销保定金额，判断只能同客户同收付同销账--------
                sql = " select  CheckObjectNo,ChkCdtDbtType,sum(totalfeeamount-overfeeamount) moneys,SUM(case when InvoID>0 then totalfeeamount-overfeeamount else 0 end)inmoney from  svcaccount left  join  SvcCheckNoteDetail on  svcaccount.accountid =SvcCheckNoteDetail.accountid "
                sql = sql & " left join SvcCheckNote on SvcCheckNote.CheckNoteID =SvcCheckNoteDetail.CheckNoteID  where SvcCheckNote.CheckNoteID in(" & strChkIDs & ") group by CheckObjectNo,ChkCdtDbtType"
                dt = G_objService.DB_ExecSelectSQLTable(sql, False)
                If dt.Rows.Count > 0 Then
                    If dt.Rows.Count > 1 Then
                        Response.Write("<script>alert('所选对账单中客户不是同一个或收付类型不同，请检查后重新选择！'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    ' inmoney goes to nmkxfeeamout and moneys to nmUnOverFeeAmount; the commit
                    ' date defaults to the current time.
                    nmkxfeeamout.Value = dt.Rows(0)("inmoney").ToString
                    nmUnOverFeeAmount.Value = dt.Rows(0)("moneys").ToString
                    dtCommitDate.Value = Now()
                Else
                    Response.Write("<script>alert('所选对账单中，无可销账金额'); parent.G_DialogClose();</script>")
                    Exit Sub
                End If


            ElseIf linvoID > 0 Then
                Dim sql As String
                Dim dt As DataTable
                ' Any selected invoice with FirstSHFlag = 0 that has account rows blocks the
                ' write-off.
                sql = " select InvoiceID from  svcaccount "
                sql = sql & "   inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where  FirstSHFlag=0 and  SvcInvoice.InvoiceID in(" & strInvID & ") "
                dt = G_objService.DB_ExecSelectSQLTable(sql, False)
                If Not dt Is Nothing Then
                    If dt.Rows.Count > 0 Then
                        Response.Write("<script>alert('所选发票有未审核发票，不允许销账'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                End If


                If G_objService.SB_SeperateGetCount(strInvID, ",") > 1 Then
                    ' FOR XML PATH joins the distinct trimmed invoice codes, each prefixed by '/',
                    ' and STUFF drops the leading slash, so codes A and B give "A/B"; the result
                    ' is cut to 500 characters.
                    Dim sql1 As String = "select  STUFF(CONVERT(VARCHAR(500), ( SELECT distinct '/' +   rtrim(InvoiceCode) FROM   SvcInvoice  where SvcInvoice.InvoiceID in(" & strInvID & ")  FOR XML PATH(''))), 1, 1, '') note"
                    Dim dt1 As DataTable = G_objService.DB_ExecSelectSQLTable(sql1, False)
                    If Not dt1 Is Nothing Then
                        If dt1.Rows.Count > 0 Then
                            txtVoucherNote.Value = "多发票销账，发票流水为：" & Trim(dt1.Rows(0).Item(0).ToString)
                        End If
                    End If

                Else
                    If oinv.LoadFromDB(Val(G_objService.SB_SeperateGetItem(linvoID, 0, ","))) Then
                        txtVoucherNote.Value = "发票流水：" & oinv.InvoiceCode
                    End If
                End If

                ' Same single-group rule as the check-note path, grouped here by the invoice's
                ' object name and credit/debit type.
                sql = " select SvcInvoice.ObjectName,SvcInvoice.CreditDebitType,sum(svcaccount.totalfeeamount-svcaccount.overfeeamount) moneys,SUM(case when InvoID>0 then svcaccount.totalfeeamount-svcaccount.overfeeamount else 0 end)inmoney from  svcaccount "
                sql = sql & "   inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where SvcInvoice.InvoiceID in(" & strInvID & ")" _
                     & " group by SvcInvoice.ObjectName,SvcInvoice.CreditDebitType"
                dt = G_objService.DB_ExecSelectSQLTable(sql, False)
                If dt.Rows.Count > 0 Then
                    If dt.Rows.Count > 1 Then
                        Response.Write("<script>alert('所选对账单中客户不是同一个或收付类型不同，请检查后重新选择！'); parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                    nmkxfeeamout.Value = dt.Rows(0)("inmoney").ToString
                    nmUnOverFeeAmount.Value = dt.Rows(0)("moneys").ToString
                    dtCommitDate.Value = Now()
                Else
                    Response.Write("<script>alert('所选发票中，无可销账金额'); parent.G_DialogClose();</script>")
                    Exit Sub
                End If
            Else
                ' Reached when neither list yields a positive first ID.
                Response.Write("<script>alert('无效数据，请检查'); parent.G_DialogClose();</script>")
                Exit Sub
            End If

        Else

        End If

        ' Captions are set on every request, postbacks included.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes.Item("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    ''' <summary>
    ''' Nothing passes; otherwise only digits, commas and whitespace pass, and the * in the pattern
    ''' lets a string with no characters pass too.
    ''' </summary>
    Private Function IsSafeIDList(ByVal ids As String) As Boolean
        Return ids Is Nothing OrElse System.Text.RegularExpressions.Regex.IsMatch(ids, "^[0-9,\s]*$")
    End Function

    ''' <summary>
    ''' Recomputes the open invoiced amount (rows with InvoID &gt; 0) at click time, so the limit
    ''' reflects the database rather than the displayed field. It uses the same sums as inmoney in
    ''' Page_Load but without grouping, and returns 0 when no mode applies or no table or row comes
    ''' back.
    ''' </summary>
    Private Function GetOpenInvoicedAmount() As Double
        Dim sql As String
        If lckeckID > 0 Then
            sql = " select SUM(case when InvoID>0 then totalfeeamount-overfeeamount else 0 end) inmoney from  svcaccount left  join  SvcCheckNoteDetail on  svcaccount.accountid =SvcCheckNoteDetail.accountid "
            sql = sql & " left join SvcCheckNote on SvcCheckNote.CheckNoteID =SvcCheckNoteDetail.CheckNoteID  where SvcCheckNote.CheckNoteID in(" & strChkIDs & ")"
        ElseIf linvoID > 0 Then
            sql = " select SUM(case when InvoID>0 then svcaccount.totalfeeamount-svcaccount.overfeeamount else 0 end) inmoney from  svcaccount "
            sql = sql & "   inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where SvcInvoice.InvoiceID in(" & strInvID & ")"
        Else
            Return 0
        End If
        Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(sql, False)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return 0
        Return Val(dt.Rows(0)(0).ToString)
    End Function

    ''' <summary>
    ''' Rejects a positive amount above the open amount, a negative amount below it, and zero. With
    ''' an open amount of 500, 600 and -50 are rejected and 300 goes on to DoSave.
    ''' </summary>
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Dim dOpenAmount As Double = GetOpenInvoicedAmount()
        If Val(nmOverFeeAmount.Value) > dOpenAmount And Val(nmOverFeeAmount.Value) > 0 Then
            Response.Write("<script>alert('输入金额不正确，金额不能大于未销金额！'); </script>")
        ElseIf Val(nmOverFeeAmount.Value) < dOpenAmount And Val(nmOverFeeAmount.Value) < 0 Then
            Response.Write("<script>alert('输入金额不正确，金额不大于未销金额！'); </script>")
        ElseIf Val(nmOverFeeAmount.Value) = 0 Then
            Response.Write("<script>alert('输入金额不正确，金额不能为0！'); </script>")
        Else
            DoSave()
        End If
    End Sub

    ''' <summary>
    ''' Creates one voucher for the entered amount, then offsets account rows until the amount is
    ''' used up. It returns True only when every row offset succeeds. A record that fails to load
    ''' falls through to the final Return False without an alert.
    ''' </summary>
    Private Function DoSave() As Boolean


        ochk.SetService(G_objService)
        oinv.SetService(G_objService)
        '-------对账----------

        If lckeckID > 0 Then
            If ochk.LoadFromDB(lckeckID) Then
                oVoucher.SetService(G_objService)
                oVoucher.ClearData(False)
                oVoucher.MakingDate = Now()
                oVoucher.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.LastDate = Now()
                oVoucher.LastPersonNo = G_objService.LG_GetParaStr(101)
                oVoucher.DepartmentNo = G_objService.LG_GetParaStr(100)

                ' The user-editable commit date becomes the voucher date and is also passed to
                ' each MakeAccountOver call.
                oVoucher.VoucherDate = dtCommitDate.Value
                oVoucher.USDExchangRate = 1
                oVoucher.VoucherType = 4 '动力总转对冲
                oVoucher.VoucherObjNo = ochk.CheckObjectNo

                ' The entered amount serves as both the voucher's initial amount and its offset
                ' amount.
                oVoucher.VInitFeeAmount = CType(nmOverFeeAmount.Value, Decimal)

                oVoucher.VCdtDbtType = ochk.ChkCdtDbtType

                oVoucher.VOverFeeAmount = CType(nmOverFeeAmount.Value, Decimal)

                oVoucher.VoucherCode = G_objService.FL_GenerateFlowNo(14, "")

                oVoucher.VoucherNote = txtVoucherNote.Value
                oVoucher.ISTMSFlag = ochk.ISTMSFlag
                oVoucher.ISWMSFlag = ochk.ISWMSFlag
                oVoucher.ISFMSFlag = ochk.ISFMSFlag
                ' Rows are offset only after the voucher is saved, because each MakeAccountOver
                ' call takes oVoucher.VoucherID.
                If oVoucher.SaveToDB() Then
                    '遍历账目，冲减
                    Dim sql As String
                    ' Only invoiced rows (InvoID > 0) of the selected notes are offset, oldest
                    ' note first and then oldest account. moneys is each row's open balance.
                    sql = " select  (TotalFeeAmount-OverFeeAmount) moneys,* from  svcaccount inner  join  SvcCheckNoteDetail on  svcaccount.accountid =SvcCheckNoteDetail.accountid "
                    sql = sql & " left join SvcCheckNote on SvcCheckNote.CheckNoteID =SvcCheckNoteDetail.CheckNoteID  where svcaccount.invoiD>0 and SvcCheckNote.CheckNoteID in(" & strChkIDs & ")   order by SvcCheckNote.Makingdate,SvcAccount.MakingDate"
                    Dim dtAcount As DataTable = G_objService.DB_ExecSelectSQLTable(sql, False)
                    If dtAcount.Rows.Count <= 0 Then
                        Response.Write("<script>alert('费用加载错误，请联系管理员');  parent.G_DialogClose(1);</script>")
                        Return False
                    Else
                        Dim sSql2 As String = ""
                        Dim execotherok As Boolean
                        Dim ToOverAmount As Decimal = 0

                        ToOverAmount = CType(nmOverFeeAmount.Value, Decimal)
                        ' Offsets the rows in order. Entering 150 against open balances of 100 and
                        ' 80 takes 100 from the first row, leaving 50. The second row then takes
                        ' 50 because 50 < 80, and the loop stops once nothing remains. Negative
                        ' amounts are capped the same way from the other side, and whenever the
                        ' remainder does not cap a row, that row's whole balance is taken.
                        For i As Integer = 0 To dtAcount.Rows.Count - 1
                            If ToOverAmount = 0 Then
                                Exit For
                            End If
                            execotherok = True
                            Dim NewOverAmount As Decimal = CDec(Val(dtAcount.Rows(i).Item("moneys").ToString))
                            If ToOverAmount < NewOverAmount And ToOverAmount > 0 Then
                                NewOverAmount = ToOverAmount
                            ElseIf ToOverAmount > NewOverAmount And ToOverAmount < 0 Then
                                NewOverAmount = ToOverAmount
                            End If
                            ToOverAmount = ToOverAmount - NewOverAmount

                            execotherok = oVoucher.MakeAccountOver(oVoucher.VoucherID, Val(dtAcount.Rows(i).Item("AccountID").ToString), NewOverAmount, dtCommitDate.Value)
                            ' A failed offset does not stop the loop; its ErrorMessage is
                            ' collected and all messages are shown together, while the saved
                            ' voucher and the successful offsets remain.
                            If Not execotherok Then
                                sSql2 = sSql2 & oVoucher.ErrorMessage & "<br/> "
                            End If
                        Next
                        ' Success means no row reported an error, even if the loop ran out of rows
                        ' before the whole amount was used.
                        If sSql2 = "" Then
                            Response.Write("<script>alert('销账成功！'); parent.G_DialogClose(1);</script>")
                            Return True
                        Else
                            Response.Write("<script>alert('销账错误，错误信息如下：<br/>" & sSql2 & "！');parent.G_DialogClose(1); </script>")
                            Return False
                        End If
                    End If
                Else
                    Response.Write("<script>alert('凭证保存失败，请联系管理员！'); </script>")
                    Return False
                End If
            End If
        ElseIf linvoID > 0 Then
            ' The invoice path fills the voucher from the invoice instead of the check note.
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
                oVoucher.VoucherType = 4 '动力总转对冲

                ' The voucher object number is found by matching the invoice's object name against
                ' objectnamec, with single quotes doubled; the first matching row is used.
                Dim sql0 As String = "select  * from mtobject where objectnamec='" & Replace(oinv.ObjectName, "'", "''") & "'"
                Dim dt As DataTable = G_objService.DB_ExecSelectSQLTable(sql0, False)
                If Not dt Is Nothing Then
                    If dt.Rows.Count > 0 Then
                        oVoucher.VoucherObjNo = dt.Rows(0)("ObjectNo").ToString
                    Else
                        ' Without a matching business object no voucher is saved and nothing is
                        ' offset.
                        Response.Write("<script>alert('请注意，该发票抬头未找到业务对象，请联系管理员！');parent.G_DialogClose(1); </script>")
                        Return False
                    End If
                Else
                    Response.Write("<script>alert('请注意，数据查询失败，请联系系统管理员！');parent.G_DialogClose(1); </script>")
                    Return False
                End If

                oVoucher.VInitFeeAmount = CType(nmOverFeeAmount.Value, Decimal)

                oVoucher.VCdtDbtType = oinv.CreditDebitType

                oVoucher.VOverFeeAmount = CType(nmOverFeeAmount.Value, Decimal)

                oVoucher.VoucherCode = G_objService.FL_GenerateFlowNo(14, "")

                oVoucher.VoucherNote = txtVoucherNote.Value
                oVoucher.ISTMSFlag = oinv.ISTMSFlag
                oVoucher.ISWMSFlag = oinv.ISWMSFlag
                oVoucher.ISFMSFlag = oinv.ISFMSFlag

                If oVoucher.SaveToDB() Then
                    '遍历账目，冲减
                    Dim sql As String
                    ' Invoiced rows of the selected invoices, ordered by invoice making date and
                    ' then account making date.
                    sql = " select  (svcaccount.TotalFeeAmount-svcaccount.OverFeeAmount) moneys,* from  svcaccount "
                    sql = sql & " inner join SvcInvoice on SvcInvoice.InvoiceID=SvcAccount.InvoID  where svcaccount.invoiD>0 and SvcInvoice.InvoiceID in(" & strInvID & ")   order by SvcInvoice.Makingdate,SvcAccount.MakingDate"
                    Dim dtAcount As DataTable = G_objService.DB_ExecSelectSQLTable(sql, False)
                    If dtAcount.Rows.Count <= 0 Then
                        Response.Write("<script>alert('费用加载错误，请联系管理员'); parent.G_DialogClose(1);</script>")
                        Return False
                    Else
                        Dim sSql2 As String = ""
                        Dim execotherok As Boolean
                        Dim ToOverAmount As Decimal = 0

                        ToOverAmount = CType(nmOverFeeAmount.Value, Decimal)
                        ' Same allocation walk as the check-note path.
                        For i As Integer = 0 To dtAcount.Rows.Count - 1
                            If ToOverAmount = 0 Then
                                Exit For
                            End If
                            execotherok = True
                            Dim NewOverAmount As Decimal = CDec(Val(dtAcount.Rows(i).Item("moneys").ToString))
                            If ToOverAmount < NewOverAmount And ToOverAmount > 0 Then
                                NewOverAmount = ToOverAmount
                            ElseIf ToOverAmount > NewOverAmount And ToOverAmount < 0 Then
                                NewOverAmount = ToOverAmount
                            End If
                            ToOverAmount = ToOverAmount - NewOverAmount

                            execotherok = oVoucher.MakeAccountOver(oVoucher.VoucherID, Val(dtAcount.Rows(i).Item("AccountID").ToString), NewOverAmount, dtCommitDate.Value)
                            If Not execotherok Then
                                sSql2 = sSql2 & oVoucher.ErrorMessage & "<br/> "
                            End If
                        Next
                        If sSql2 = "" Then
                            Response.Write("<script>alert('销账成功！');parent.G_DialogClose(1); </script>")
                            Return True
                        Else
                            Response.Write("<script>alert('销账错误，错误信息如下：<br/>" & sSql2 & "！'); parent.G_DialogClose(1);</script>")
                            Return False
                        End If
                    End If
                Else
                    Response.Write("<script>alert('凭证保存失败，请联系管理员！'); </script>")
                    Return False
                End If
            End If

        End If


        ' Reached when neither ID is positive or the selected record fails to load.
        Return False
    End Function
End Class
