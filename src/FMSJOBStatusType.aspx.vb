' Shows and edits the status flags of one house bill chosen by the numeric MainKey value.
' Page_Load loads the bill into oHBL and fills the controls through ShowFrObj. It locks the form
' when the bill is closed, when the user is in group 38, or when the user's group has managers and
' the user is not one of them. BtnSave_ServerClick reloads the bill and turns those rules into
' refusals. It then copies the controls back with SaveToObj and checks the master-bill and
' finance-flag transitions before saving and refreshing the status.
Imports AWFMSMain

Public Partial Class FMSJOBStatusType
    Inherits AWWebSvrCtl.SysPageBase

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '注意: 以下占位符声明是 Web 窗体设计器所必需的。
    Private designerPlaceholderDeclaration As System.Object

    Protected oHBL As New SvcHBill
    ''' <summary>
    ''' Set to 1 after each refusal alert and after a successful save; the exit for a missing
    ''' svchbillID row leaves it at 0.
    ''' </summary>
    Public lOK As Integer = 0

    Public lMainKey As Integer
    ''' <summary>
    ''' Holds FinFlag as stored in the database; the save handler refills it on postback before
    ''' SaveToObj overwrites oHBL.FinFlag with the form value.
    ''' </summary>
    Public finlg As Integer
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CodeGen: 该调用是 ASP.NET Web 窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        oHBL.SetService(G_objService)

        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oHBL.LoadFromDB(lMainKey) Then

                    If oHBL.MBLCloseFlag = 1 Then
                        PageLockForm()
                    End If
                    ShowFrObj()
                    finlg = oHBL.FinFlag
                End If
            Else

            End If
        Else

        End If



        ' Lists employees in the current user's group whose Position contains 经理; the user number
        ' from parameter 101 has its single quotes doubled before it is put into the SQL.
        Dim str As String = " select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo " & _
                   "and Position  like '%经理%' and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "') "

        Dim rs As ADODB.Recordset = G_objService.DB_ExecSelectSQL(str, False)
        Dim j As Integer = 0
        If Not rs.EOF Then
            ' j counts managers other than the current user, so j equals RecordCount exactly when
            ' the user is not among them. With managers A and B and user C, j is 2 of 2 and the
            ' form locks; user A gives 1 of 2. A group with no manager returns no rows and never
            ' locks.
            For k As Integer = 0 To rs.RecordCount - 1
                If G_objService.SB_MyTrim(rs.Fields("EmployeeNo").Value) <> G_objService.LG_GetParaStr(101) Then
                    j = j + 1
                End If
                rs.MoveNext
            Next
            If j = rs.RecordCount Then
                PageLockForm()
            End If
        End If

        ' Each of the five editable flags calls the client function ChkType when it changes.
        ctPlanFlag.AttEvents = "onchange|ChkType()"
        ctCustomRelFlag.AttEvents = "onchange|ChkType()"
        ctOverFlag.AttEvents = "onchange|ChkType()"
        ctIOType.AttEvents = "onchange|ChkType()"
        ctFinFlag.AttEvents = "onchange|ChkType()"

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        Dim bss As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "

        Dim rs1 As ADODB.Recordset = G_objService.DB_ExecSelectSQL(bss, False)
        If Not rs1.EOF Then
            ' Group 38 always gets a locked form; the save handler refuses the same group.
            If G_objService.SB_MyVal(rs1.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If


    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        oHBL.SetService(G_objService)


        If oHBL.LoadFromDB(lMainKey) Then
            finlg = oHBL.FinFlag
            oHBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.O_ModifyStatus

            If oHBL.MBLCloseFlag = 1 Then
                Response.Write("<script>alert('该分单已锁单，不能修改状态');</script>")
                lOK = 1
                Exit Sub
            End If

            ' Repeats on the server the rules that locked the form on load, turning each into an
            ' alert and an early exit before anything is written.
            Dim bss As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
            Dim rs1 As ADODB.Recordset = G_objService.DB_ExecSelectSQL(bss, False)
            If Not rs1.EOF Then
                If G_objService.SB_MyVal(rs1.Fields("UserGroupNo").Value) = 38 Then
                    Response.Write("<script>alert('没有权限进行此操作');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If

            ' From here oHBL holds the form values, while finlg still holds the stored finance
            ' flag for the transition checks below.
            SaveToObj()

            Dim str As String = " select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo " & _
                       "and Position  like '%经理%' and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "') "

            Dim rs As ADODB.Recordset = G_objService.DB_ExecSelectSQL(str, False)
            Dim j As Integer = 0
            If Not rs.EOF Then
                For k As Integer = 0 To rs.RecordCount - 1
                    If G_objService.SB_MyTrim(rs.Fields("EmployeeNo").Value) <> G_objService.LG_GetParaStr(101) Then
                        j = j + 1
                    End If
                    rs.MoveNext
                Next
                If j = rs.RecordCount Then
                    Response.Write("<script>alert('请联系本部门的经理来进行相关的操作！');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If

            If oHBL.OrderBillID > 0 Then
                '不做操作，正常插入保存
            Else
                ' A bill without an OrderBillID above 0 cannot be saved with PlanFlag set to 1.
                If ctPlanFlag.Value = 1 Then
                    Response.Write("<script>alert('还没有挂主单，不能修改状态!');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If


            ' Setting FinFlag from 0 to 1 needs at least one SvcAccount row with CreditDebitType 0
            ' for this bill, and every such row must be confirmed. ConfirmFlag values 1 and 1
            ' pass; 1 and 0 refuse.
            If finlg = 0 And oHBL.FinFlag = 1 Then

                Dim str2 As String = "select * from SvcAccount where SvcAccount.CreditDebitType=0 and hbillid=" & lMainKey

                Dim tb As DataTable = G_objService.DB_ExecSelectSQLTable(str2, False)

                If tb.Rows.Count > 0 Then

                    For k As Integer = 0 To tb.Rows.Count - 1
                        If G_objService.SB_MyVal(tb.Rows(k)("ConfirmFlag").ToString) = 0 Then
                            Response.Write("<script>alert('该分单下的应付费用有未确认的条目，请检查！');</script>")
                            lOK = 1
                            Exit Sub
                        End If
                    Next

                Else

                    Response.Write("<script>alert('应付没有相应的条目，请填完整后再进行确认！');</script>")
                    lOK = 1
                    Exit Sub
                End If
            Else
                ' Clearing FinFlag from 1 to 0 is refused if any svchbillID row for the bill has
                ' MBLCloseFlag 1. With no row at all, the handler returns without saving or
                ' alerting.
                If finlg = 1 And oHBL.FinFlag = 0 Then

                    Dim str2 As String = "select MBLCloseFlag from svchbillID where hbillid=" & lMainKey

                    Dim tb As DataTable = G_objService.DB_ExecSelectSQLTable(str2, False)

                    If tb.Rows.Count > 0 Then

                        For k As Integer = 0 To tb.Rows.Count - 1
                            If G_objService.SB_MyVal(tb.Rows(k)("MBLCloseFlag").ToString) = 1 Then
                                Response.Write("<script>alert('该分单已锁单，状态不能回滚');</script>")
                                lOK = 1
                                Exit Sub
                            End If
                        Next

                    Else

                        Exit Sub
                    End If
                End If
            End If

            If oHBL.SaveToDB() Then
                ' Status is refreshed only after a successful save; a failed SaveToDB writes no
                ' alert.
                oHBL.ReFashHBLStatus(G_objService, lMainKey)
                lOK = 1
                Response.Write("<script>alert('Save Successfully!');</script>")
            End If
        End If
    End Sub
    Private Sub ShowFrObj()
        ' StatusHBillType is shown only; SaveToObj does not copy it back.
        ctStatusHBillType.Value = oHBL.StatusHBillType
        ctPlanFlag.Value = oHBL.PlanFlag
        ctCustomRelFlag.Value = oHBL.CustomRelFlag
        ctOverFlag.Value = oHBL.OverFlag
        ctIOType.Value = oHBL.IOType
        ctFinFlag.Value = oHBL.FinFlag
    End Sub

    Private Sub SaveToObj()
        oHBL.PlanFlag = ctPlanFlag.Value
        oHBL.CustomRelFlag = ctCustomRelFlag.Value
        oHBL.OverFlag = ctOverFlag.Value
        oHBL.IOType = ctIOType.Value
        oHBL.FinFlag = ctFinFlag.Value
    End Sub
End Class
