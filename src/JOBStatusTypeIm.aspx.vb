' Edits the status flags of one bill record chosen by the MainKey request value, with oHBL
' loading, holding and saving it. Page_Load resolves the key and locks the form for users who are
' not listed among the manager-position employees of their own group, or whose group number is 38.
' On the first request it fills the controls through ShowFrObj. BtnSave_ServerClick reloads the
' record, overlays the posted flags through SaveToObj, and calls SaveToDB only after the manager,
' master-bill and finance checks pass. Each refusal writes an alert script and sets lOK to 1.
Imports ADODB

Public Class FMSJOBStatusTypeIm
    Inherits AWWebSvrCtl.SysPageBase


#Region "Windows 窗体设计器生成的代码 "

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' oHBL is created fresh for each request, so each handler calls SetService before LoadFromDB.
    ''' </summary>
    Protected oHBL As New AWFMSMain.SvcHBill
    Public lMainKey As Integer
    Public lOK As Integer = 0
    ''' <summary>
    ''' Holds FinFlag as stored in the database. BtnSave_ServerClick sets it from a fresh load
    ''' before the posted values overlay oHBL, so comparing it with oHBL.FinFlag shows which finance
    ''' change was requested.
    ''' </summary>
    Public finlg As Integer


    '此调用是 Web 窗体设计器所必需的
    '不要使用代码编辑器修改它
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要删除或移动以下行代码
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs on every request, postbacks included, so lMainKey is already set when
        ' BtnSave_ServerClick runs after this.
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        oHBL.SetService(G_objService)

        Dim StrSQL As String = " select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo and Position  like '%经理%' and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" + Replace(G_objService.LG_GetParaStr(101), "'", "''") + "') "
        Dim Rs As Recordset = G_objService.DB_ExecSelectSQL(StrSQL)
        ' Counts the managers found in the current user's group (parameter 101) who are not the
        ' user. When the count equals the row count, the user is not one of them and the form is
        ' locked. Three managers without the user gives 3 = 3, so the form locks. With the user
        ' among them it gives 2 of 3, so there is no lock. An empty result locks nothing.
        Dim GG As Integer = 0
        If Rs.EOF = False Then

            For i As Integer = 0 To Rs.RecordCount - 1
                If G_objService.SB_MyTrim(Rs.Fields("EmployeeNo").Value) <> G_objService.LG_GetParaStr(101) Then
                    GG = GG + 1
                End If
                Rs.MoveNext()
            Next
            If GG = Rs.RecordCount Then
                PageLockForm()
            End If
        End If


        If IsPostBack = False Then

            ' Controls are filled only on the first request; postbacks keep the posted values. A
            ' record with MBLCloseFlag 1 is still shown, but locked.
            If lMainKey > 0 Then
                If oHBL.LoadFromDB(lMainKey) = True Then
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

        ' A change in any of these flag controls calls the client-side ChkType function.
        ctIOType.AttEvents = "onchange|ChkType()"
        ctChFlag.AttEvents = "onchange|ChkType()"
        ctCustomRelFlag.AttEvents = "onchange|ChkType()"
        ctOverFlag.AttEvents = "onchange|ChkType()"
        ctFinFlag.AttEvents = "onchange|ChkType()"


        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        '-----财务专员和人事专员不能更新--
        Dim StrSQLGroup As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" + Replace(G_objService.LG_GetParaStr(101), "'", "''") + "' "
        Dim Rs2 As Recordset = G_objService.DB_ExecSelectSQL(StrSQLGroup)
        If Rs2.EOF = False Then
            ' This runs after the other checks, so it locks the form even for a manager.
            If G_objService.SB_MyVal(Rs2.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        oHBL.SetService(G_objService)
        If oHBL.LoadFromDB(lMainKey) Then

            finlg = oHBL.FinFlag

            oHBL.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.OStatusEdit

            ' The posted flags overwrite the loaded values here. The database changes only if
            ' SaveToDB is reached, so every early exit below leaves the stored record as it was.
            SaveToObj()

            '-----经理才能更改状态-------
            Dim StrSQL As String = " select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo and Position  like '%经理%' and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" + Replace(G_objService.LG_GetParaStr(101), "'", "''") + "') "
            Dim Rs As Recordset = G_objService.DB_ExecSelectSQL(StrSQL)
            Dim GG As Integer = 0
            ' Same manager test as in Page_Load, but here a non-manager gets an alert and the save
            ' stops.
            If Rs.EOF = False Then

                For i As Integer = 0 To Rs.RecordCount - 1
                    If G_objService.SB_MyTrim(Rs.Fields("EmployeeNo").Value) <> G_objService.LG_GetParaStr(101) Then
                        GG = GG + 1
                    End If
                    Rs.MoveNext()
                Next
                If GG = Rs.RecordCount Then
                    Response.Write("<script>alert('请联系本部门的经理来进行相关的操作！');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If

            ' A ChFlag of 1 is accepted only when OrderBillID is positive.
            If oHBL.OrderBillID <= 0 Then
                If ctChFlag.Value = 1 Then
                    Response.Write("<script>alert('还没有挂主单，不能修改状态!');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If

            '--------如果经财务审核后，但还是分单状态有未解锁的，则不能进行回滚-----
            If finlg = 0 And oHBL.FinFlag = 1 Then
                ' For a finance flag change from 0 to 1, at least one SvcAccount row with
                ' CreditDebitType 0 must exist for this bill. Every such row needs a nonzero
                ' ConfirmFlag, and the first unconfirmed row stops the save.
                Dim Strsql3 As String = "select * from SvcAccount where SvcAccount.CreditDebitType=0 and hbillid=" & lMainKey
                Dim Dt As DataTable = G_objService.DB_ExecSelectSQLTable(Strsql3)
                If Dt.Rows.Count > 0 Then
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        If G_objService.SB_MyVal(Dt.Rows(i)("ConfirmFlag").ToString) = 0 Then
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
            ElseIf finlg = 1 And oHBL.FinFlag = 0 Then
                ' For a change from 1 to 0, a row with MBLCloseFlag 1 stops the save; if no row is
                ' found, the save goes ahead.
                Dim Strsql3 As String = "select MBLCloseFlag from svchbillID where hbillid=" & lMainKey
                Dim Dt As DataTable = G_objService.DB_ExecSelectSQLTable(Strsql3)
                If Dt.Rows.Count > 0 Then
                    For i As Integer = 0 To Dt.Rows.Count - 1
                        If G_objService.SB_MyVal(Dt.Rows(i)("MBLCloseFlag").ToString) = 1 Then
                            Response.Write("<script>alert('该分单已锁单，状态不能回滚');</script>")
                            lOK = 1
                            Exit Sub
                        End If
                    Next
                Else

                End If
            End If


            ' If SaveToDB returns False, no alert is written and lOK stays 0. On success,
            ' ReFashHBLStatus runs for the same key.
            If oHBL.SaveToDB = True Then

                oHBL.ReFashHBLStatus(G_objService, lMainKey)

                lOK = 1
                Response.Write("<script>alert('Save Successfully!');</script>")
            End If
        End If
    End Sub


    Private Sub ShowFrObj()
        ' StatusHBillType is shown here, but SaveToObj does not copy it back, so this page does
        ' not change it.
        ctStatusHBillType.Value = oHBL.StatusHBillType
        ctChFlag.Value = oHBL.ChFlag
        ctCustomRelFlag.Value = oHBL.CustomRelFlag
        ctOverFlag.Value = oHBL.OverFlag
        ctIOType.Value = oHBL.IOType
        ctFinFlag.Value = oHBL.FinFlag
    End Sub

    Private Sub SaveToObj()
        oHBL.ChFlag = ctChFlag.Value
        oHBL.CustomRelFlag = ctCustomRelFlag.Value
        oHBL.OverFlag = ctOverFlag.Value
        oHBL.IOType = ctIOType.Value
        oHBL.FinFlag = ctFinFlag.Value
    End Sub

End Class
