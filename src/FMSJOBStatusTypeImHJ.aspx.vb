' Lets a user view and change the status flags of one house bill named by the MainKey query value.
' On first load the bill is read through SvcHBill, ShowFrObj copies its flags into the constant
' controls, and the form is locked when MBLCloseFlag is 1. On save the bill is reloaded, SaveToObj
' copies the control values back, and a series of database checks runs. Any failed check writes a
' script alert, sets lOK to 1 and returns before SaveToDB. After a successful save,
' ReFashHBLStatus is called for the same key.
Imports AWFMSMain
Imports AWSysBase

Public Class FMSJOBStatusTypeImHJ
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents ctStatusHBillType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctChFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctIOType As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCustomRelFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctFinFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    ''' <summary>
    ''' Shared by the load, display, copy-back and save code; each request path calls SetService on
    ''' it before LoadFromDB.
    ''' </summary>
    Protected oHBL As SvcHBill = New SvcHBill
    Public lMainKey As Integer
    ''' <summary>
    ''' Set to 1 on every alert path and after a successful save in BtnSave_ServerClick; it stays 0
    ''' when loading or saving returns false.
    ''' </summary>
    Public lOK As Integer = 0
    ''' <summary>
    ''' Keeps the FinFlag value as stored in the database, so the save handler can compare it with
    ''' the value taken from the form.
    ''' </summary>
    Public finlg As Integer
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '不要使用代码编辑器修改此方法的内容。
        '可使用 Web 窗体设计器修改它。
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read on every request, postbacks included, so the save handler that runs after Load has
        ' the key; a key of zero skips loading on the first visit.
        lMainKey = G_objService.SB_MyVal(Me.Request("MainKey"))


        oHBL.SetService(G_objService)
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oHBL.LoadFromDB(lMainKey) Then
                    ' When MBLCloseFlag is 1, the controls are locked but are still filled by
                    ' ShowFrObj below.
                    If oHBL.MBLCloseFlag = 1 Then
                        '锁定管理表单头中所有控件
                        PageLockForm()
                    End If
                    ShowFrObj()
                    finlg = oHBL.FinFlag
                End If
            Else


            End If
        Else


        End If
        ' Attached on every request, so a change to any of these five flags runs the client-side
        ' ChkType function.
        ctChFlag.AttEvents = "onchange|ChkType()"
        ctIOType.AttEvents = "onchange|ChkType()"
        ctCustomRelFlag.AttEvents = "onchange|ChkType()"
        ctOverFlag.AttEvents = "onchange|ChkType()"
        ctFinFlag.AttEvents = "onchange|ChkType()"

        '-- 表单按纽 -----
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '保存状态
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        oHBL.SetService(G_objService)
        ' The bill is loaded again on each save instead of being kept between requests, which
        ' gives the checks below the stored values to compare against.
        If oHBL.LoadFromDB(lMainKey) Then
            ' Taken before SaveToObj runs, so finlg keeps the stored flag while oHBL.FinFlag takes
            ' the form's value.
            finlg = oHBL.FinFlag

            oHBL.ObjStatus = SysConst.SysObjStatusConstants.EditStatus
            SaveToObj()

            Dim strsql As String
            ' Finds employees whose Position contains the manager text and who share a user group
            ' with the employee number from LG_GetParaStr(101); quotes in that value are doubled
            ' inside the literal.
            strsql = " select MTEmployee.EmployeeNo from MTEmployee,SysSetUserGroup " &
                "where MTEmployee.EmployeeNo =SysSetUserGroup.EmployeeNo " &
                "and Position  like '%经理%' " &
                "and UserGroupNo =(select UserGroupNo from SysSetUserGroup where EmployeeNo='" &
                Replace(G_objService.LG_GetParaStr(101), "'", "''") & "') "

            Dim rs As ADODB.Recordset
            rs = G_objService.DB_ExecSelectSQL(strsql, False)
            Dim n As Integer = 0
            ' Counts rows that differ from LG_GetParaStr(101). If every row differs, the save is
            ' refused: for example, 3 rows with n = 3. One match (n = 2) lets the save go on. With
            ' no rows the check is skipped.
            If Not rs.EOF Then
                For i As Integer = 1 To rs.RecordCount

                    If G_objService.SB_MyTrim(rs.Fields("EmployeeNo").Value) <> G_objService.LG_GetParaStr(101) Then
                        n = n + 1

                    End If

                    rs.MoveNext()
                Next
                If n = rs.RecordCount Then
                    Response.Write("<script>alert('请联系本部门的经理来进行相关的操作！');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If


            ' A bill with OrderBillID above zero passes this step; otherwise setting ChFlag to 1
            ' is refused.
            If oHBL.OrderBillID > 0 Then

            Else
                If ctChFlag.Value = 1 Then
                    Response.Write("<script>alert('还没有挂主单，不能修改状态!');</script>")
                    lOK = 1
                    Exit Sub
                End If
            End If

            '----------------------从拆分状态变为待拆分状态时，需要检查是否为锁单状态  2009.1.11---------------------
            If finlg = 0 And oHBL.FinFlag = 1 Then

                '检查是否有未确认的应付费
                Dim strSqaccount As String
                ' For a FinFlag change from 0 to 1, at least one SvcAccount row with
                ' CreditDebitType 0 must exist for this bill, and each must have a nonzero
                ' ConfirmFlag; an unchanged FinFlag skips both this and the rollback check.
                strSqaccount = "select * from SvcAccount where SvcAccount.CreditDebitType=0 and hbillid=" & lMainKey
                Dim dtlAccount As DataTable = G_objService.DB_ExecSelectSQLTable(strSqaccount, False)
                If dtlAccount.Rows.Count > 0 Then
                    For i As Integer = 0 To dtlAccount.Rows.Count - 1
                        If G_objService.SB_MyVal(dtlAccount.Rows(i)("ConfirmFlag").ToString()) = 0.0 Then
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

                '从拆分状态恢复到待拆分状态时，检查分单是否为锁定状态
                Dim strSqlLock As String
                ' For a FinFlag change from 1 to 0, any svchbillID row of this bill with
                ' MBLCloseFlag 1 blocks the change; no rows means no block.
                strSqlLock = "select MBLCloseFlag from svchbillID where hbillid=" & lMainKey
                Dim dtLock As DataTable
                dtLock = G_objService.DB_ExecSelectSQLTable(strSqlLock, False)
                If dtLock.Rows.Count > 0 Then
                    For i As Integer = 0 To dtLock.Rows.Count - 1
                        If G_objService.SB_MyVal(dtLock.Rows(i)("MBLCloseFlag").ToString()) = 1.0 Then
                            Response.Write("<script>alert('该分单已锁单，状态不能回滚');</script>")
                            lOK = 1
                            Exit Sub
                        End If
                    Next
                Else
                End If
            End If

            ''-----------------------------------
            If oHBL.SaveToDB() Then
                ''分单，主单，之后还有整柜
                oHBL.ReFashHBLStatus(G_objService, lMainKey)
                ' Reached only when SaveToDB returns true, after ReFashHBLStatus has run; if
                ' SaveToDB returns false, no alert is written.
                lOK = 1
                Response.Write("<script>alert('Save Successfully!');</script>")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies six fields into the controls; StatusHBillType is only shown here, because SaveToObj
    ''' does not write it back.
    ''' </summary>
    Private Sub ShowFrObj()
        ctStatusHBillType.Value = oHBL.StatusHBillType
        ctChFlag.Value = oHBL.ChFlag
        ctCustomRelFlag.Value = oHBL.CustomRelFlag
        ctOverFlag.Value = oHBL.OverFlag
        ctIOType.Value = oHBL.IOType
        ctFinFlag.Value = oHBL.FinFlag
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj for the five editable flags; the save handler calls it after LoadFromDB
    ''' and after finlg has been captured.
    ''' </summary>
    Private Sub SaveToObj()
        oHBL.ChFlag = ctChFlag.Value
        oHBL.CustomRelFlag = ctCustomRelFlag.Value
        oHBL.OverFlag = ctOverFlag.Value
        oHBL.IOType = ctIOType.Value
        oHBL.FinFlag = ctFinFlag.Value

    End Sub

End Class
