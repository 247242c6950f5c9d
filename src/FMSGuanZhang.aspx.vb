' Serves a dialog that closes an accounting period, cancels a close or redoes one, picked by the
' OpType request value (0, 1, anything else). On the first load it reads the stored close date
' (SystemSet 10800) and the current period (10801) and fills the period box and close-date picker.
' For a close it first runs MakeACCToVoucherOVer on the current period's vouchers. The save button
' turns the period into its first day, rejects future periods, and passes it to the matching
' FinVoucher call. After a successful close it also runs the monthly-close sync.
Imports Fennoza.AWFinMain
Public Class FMSGuanZhang
    Inherits AWWebSvrCtl.SysPageBase

    Protected lOpType As Integer
    Protected strTitle As String
    ''' <summary>
    ''' Used only by the save handler, which gives it the service before each call.
    ''' </summary>
    Protected oFin As New FinVoucher
    Public ZhangQi As String
    Public Times As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sSql As String
        Dim rs As ADODB.Recordset

        ' Read again on every request, because the save handler dispatches on the same value.
        lOpType = G_objService.SB_MyVal(Request("OpType"))
        If Not IsPostBack Then
            '读取系统设置
            Dim strCloseDateSql As String = "select SetValue from SystemSet where SetIndex=10800"
            Dim SelectCloseDate As DataTable = G_objService.DB_ExecSelectSQLTable(strCloseDateSql, False)
            Dim strAccountYearMonth As String = "select SetValue from SystemSet where SetIndex=10801"
            Dim SelectAccountYearMonth As DataTable = G_objService.DB_ExecSelectSQLTable(strAccountYearMonth, False)
            If lOpType = 0 Then '关帐'
                strTitle = "关帐"
                If Not SelectAccountYearMonth Is Nothing Then
                    ' Left 4 and Right 2 accept "202403" as well as "2024-03". For "202403" this
                    ' builds 2024-03-01, adds a month to get 2024-04-01, and shows "202404" as the
                    ' period to close.
                    Dim dtNextMonthFirstDay As DateTime = DateAdd(DateInterval.Month, 1, CDate(Left(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 4) + "-" + Right(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 2) + "-01"))
                    txtZhangqi.Value = dtNextMonthFirstDay.ToString("yyyyMM")
                    ' Holds the current period as yyyyMM, for example "202403".
                    ZhangQi = Left(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 4) + Right(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 2)
                    ' Adds another month to reach 2024-05-01 and subtracts a minute, so the
                    ' default close time is 2024-04-30 23:59, the last minute of the period being
                    ' closed.
                    dtCloseDate.Value = DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Month, 1, dtNextMonthFirstDay))
                    Times = SelectAccountYearMonth.Rows(0)("SetValue").ToString()
                    '账套报错解决2015-06-24（二）
                    Dim sVoucherFilterOver As String

                    ' Restricts the voucher check to the current period's year and month, with
                    ' quotes doubled before splicing into SQL.
                    sVoucherFilterOver = " and year(finvoucher.voucherdate)='" + Replace(Left(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 4), "'", "''") + "' and month(finvoucher.voucherdate)='" + Replace(Right(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), 2), "'", "''") + "' "
                    Dim ofinCheck As New FinTsVoucherMain
                    ofinCheck.SetService(G_objService)
                    ofinCheck.MakeACCToVoucherOVer(SelectAccountYearMonth.Rows(0)("SetValue").ToString(), Now, sVoucherFilterOver)
                Else
                    txtZhangqi.Value = Now.ToString("yyyyMM")
                    ' With no stored period the user cannot change the proposed month.
                    txtZhangqi.Locked = True
                    dtCloseDate.Value = Now
                End If
            ElseIf lOpType = 1 Then '取消关帐
                If Not SelectAccountYearMonth Is Nothing Then
                    txtZhangqi.Value = SelectAccountYearMonth.Rows(0)("SetValue").ToString()
                Else
                    txtZhangqi.Value = Now.ToString("yyyyMM")
                End If
                txtZhangqi.Locked = True
                strTitle = "取消关帐"
                ' Cancelling needs no date, so the picker is hidden.
                dtCloseDate.Visible = False
            Else    '重新关帐
                strTitle = "重新关帐"
                ' Redoing a close defaults to the previously stored close time and period.
                If Not SelectCloseDate Is Nothing Then
                    dtCloseDate.Value = CDate(SelectCloseDate.Rows(0)("SetValue"))
                Else
                    dtCloseDate.Value = Now
                End If
                If Not SelectAccountYearMonth Is Nothing Then
                    txtZhangqi.Value = SelectAccountYearMonth.Rows(0)("SetValue").ToString()
                Else
                    txtZhangqi.Value = Now.ToString("yyyyMM")
                End If
            End If


        End If
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Runs on every request, postbacks included, so the lock is applied again each time. Users
        ' in group 38 get a read-only form.
        sSql = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        rs = G_objService.DB_ExecSelectSQL(sSql, False)
        '权限控制
        If Not rs.EOF Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If

    
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oFin.SetService(G_objService)
        Dim xDate As DateTime
        Dim sZhangQi As String
        xDate = dtCloseDate.Value
        sZhangQi = txtZhangqi.Value
        ' Overwrites the picker value; "202404" becomes 2024-04-01 00:00. Only periods starting
        ' after now are rejected, so the current month passes.
        xDate = CDate(Left(sZhangQi, 4) + "-" + Right(sZhangQi, 2) + "-01 00:00:00.000")
        If xDate > Now Then
            Response.Write("<script>alert('关账时间不能大于当前时间');</script>")
        Else
            lOpType = G_objService.SB_MyVal(Request("OpType"))
            If lOpType = 0 Then   '关帐
                ' Each failure shows the ErrorMessage from FinVoucher and closes the dialog.
                If Not oFin.MakeGuanZhang(xDate, sZhangQi) Then
                    Response.Write("<script>alert('" & oFin.ErrorMessage & "'); parent.G_DialogClose();</script>")
                Else   '新关帐同步
                    Dim AccountMonthdetial As New FinMonthlyCloseDetail
                    AccountMonthdetial.SetService(G_objService)
                    ' The sync runs only after MakeGuanZhang succeeds.
                    AccountMonthdetial.FinMonthlyClosenew(Times)
                    Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose();</script>")
                End If
            ElseIf lOpType = 1 Then  '取消关帐
                If Not oFin.CancelGuanZhang(sZhangQi) Then
                    Response.Write("<script>alert('" & oFin.ErrorMessage & "'); parent.G_DialogClose();</script>")
                Else
                    Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose();</script>")
                End If
            Else  '重新关帐
                If Not oFin.ResetGuanZhang(xDate, sZhangQi) Then
                    Response.Write("<script>alert('" & oFin.ErrorMessage & "'); parent.G_DialogClose();</script>")
                Else
                    Response.Write("<script>alert('Save Successfully!'); parent.G_DialogClose();</script>")
                End If
            End If
        End If
    End Sub
End Class
