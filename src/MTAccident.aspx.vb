''' <summary>
''' Edits one MTAccident record, a node in a code tree where codes of two, four and six characters
''' nest by prefix. Page_Load either loads the record named by MainKey or prepares a new one,
''' deriving its parent from SubMainKey and Type. ShowFrObj then copies the object into the form.
''' BtnSave_ServerClick copies the form back through SaveToObj. It then either updates the existing
''' record or, for a new one, computes a fresh AccidentNo from the parent code before saving. Both
''' oMTAccident, the record being edited, and oMTAcc, the node named by SubMainKey, need SetService
''' before any load.
''' </summary>
Public Class MTAccident : Inherits AWWebSvrCtl.SysPageBase
    Public oMTAccident As New AWSvcMain.MTAccident
    ''' <summary>
    ''' Request Type: 1 makes a new record a sibling of the SubMainKey node, and any other value
    ''' makes it a child of that node.
    ''' </summary>
    Public lType As Integer
    Public strSubMainKey As String
    ''' <summary>
    ''' Used only to check that the SubMainKey node loads and, on save with Type 1, to read that
    ''' node's FatherNo.
    ''' </summary>
    Public oMTAcc As New AWSvcMain.MTAccident

#Region "VS 自动生成实现, 手工修改可能导致以后修改错误!!!"
    '子类中可以用自己的修改丢失!!!!
    '代码不能做任何修改!!!
    '自动生成代码开始
#Region " Web 窗体设计器生成的代码 "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: Web 窗体设计器要求此方法调用
        InitializeComponent()
    End Sub

#End Region

    '自动生成代码结束
#End Region

    ' 请不要修改本类中的其它部分！！！
    ' 只能在 "End VS Generated" 行的下面添加用户定制的内容！！！
    ' 否则系统将无法自动升级更新！！！

    '------------------------------------  VS Generated Content End   ------------------------------------
    ' 所有已经存在的其它函数和变量一定不能修改!!!
    ' 请在下面添加其他函数和变量!!!


    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Services are set on every request, postbacks included, because the save handler loads
        ' through both objects.
        oMTAccident.SetService(G_objService)
        oMTAcc.SetService(G_objService)
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        ' lType and strSubMainKey are read on every request so that BtnSave_ServerClick, which
        ' runs after Page_Load on a postback, can use them.
        lType = G_objService.SB_MyVal(Request("Type"))
        strSubMainKey = G_objService.SB_MyTrim(Request("SubMainKey"))
        If Me.IsPostBack = False Then ' VVVVVVVVVV 第一次执行页面 VVVVVVVVVV
            If strKey.Length > 0 Then
                If oMTAccident.LoadFromDB(strKey) Then
                    ShowFrObj()

                Else
                    ' The error is both kept in m_strErrorMsg and written straight into the
                    ' response.
                    m_strErrorMsg = "Load Data Error!" & oMTAccident.ErrorMessage
                    Response.Write(oMTAccident.ErrorMessage)
                End If
            Else 'NewRecord
                ' Defaults for a new record: the current time, the maker from parameter 101, and
                ' both flags set to 1.
                oMTAccident.Makingdate = Now()
                oMTAccident.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oMTAccident.ValidFlag = 1
                oMTAccident.DeleteFlag = 1

                ' The parent is derived only when the SubMainKey node loads; otherwise FatherNo
                ' keeps its default.
                If oMTAcc.LoadFromDB(strSubMainKey) Then
                    If lType = 1 Then
                        ' With Type 1 the last two characters are cut so the new record shares the
                        ' selected node's parent. For example, 0102 gives FatherNo 01, and a
                        ' two-character key gives an empty parent. Keys of other lengths leave
                        ' FatherNo unset.
                        If strSubMainKey.Length = 2 Then
                            oMTAccident.FatherNo = ""
                        ElseIf strSubMainKey.Length = 4 Then
                            oMTAccident.FatherNo = strSubMainKey.Substring(0, 2)
                        ElseIf strSubMainKey.Length = 6 Then
                            oMTAccident.FatherNo = strSubMainKey.Substring(0, 4)
                        End If
                    Else
                        ' Any other Type makes the selected node itself the parent.
                        oMTAccident.FatherNo = strSubMainKey
                    End If
                End If
                '加载最大子项值   
                oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "", "000001")
                ShowFrObj()
            End If
        Else ' VVVVVVVVVV PostBack VVVVVVVVVV
        End If
        '按钮title
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        ' Set on each request before the permission checks in PrvCheck.
        m_lInputChkIdx = 50610
        PrvCheck()
    End Sub


    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim strKey As String
        strKey = G_objService.SB_MyTrim(Request("MainKey"))
        ' An empty MainKey means the page was opened for a new record.
        If strKey.Length > 0 Then
            ' The existing record is reloaded first so SaveToObj overwrites a loaded object rather
            ' than a blank one.
            If oMTAccident.LoadFromDB(strKey) Then
                SaveToObj()
                If oMTAccident.SaveToDB Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.SYS_OBJ_STAT_NORMAL   '加载状态指示
                Else
                    m_strErrorMsg = "objStatus=" & oMTAccident.ObjStatus & "Save Data Error!" & oMTAccident.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMTAccident.ErrorMessage & "Key=" & strKey
            End If
        Else
            ' For a new record the form values are copied first, and AccidentNo may then be
            ' replaced by a computed code.
            SaveToObj()
            If oMTAcc.LoadFromDB(strSubMainKey) Then
                If lType = 1 Then
                    ' With Type 1 the length of the SubMainKey node's own FatherNo picks the
                    ' level. A two-character parent gives a filter for four-character codes under
                    ' it, a four-character parent gives six-character codes, and an empty parent
                    ' gives two-character top-level codes.
                    If oMTAcc.FatherNo.Length = 2 Then
                        oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "substring(AccidentNo,1,2)='" & Replace(oMTAcc.FatherNo, "'", "''") & "' and len(AccidentNo)=4", "01")
                    ElseIf oMTAcc.FatherNo.Length = 4 Then
                        oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "substring(AccidentNo,1,4)='" & Replace(oMTAcc.FatherNo, "'", "''") & "'and len(AccidentNo)=6", "01")
                    ElseIf oMTAcc.FatherNo.Length = 0 Then
                        oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "len(AccidentNo)=2", "01")
                    End If
                Else
                    ' Other Types use FatherNo from the form. If no child exists yet at the next
                    ' level, the first child code is built directly: FatherNo 01 with no
                    ' four-character codes under it gives 0101. Otherwise SB_GetNextIndex is asked
                    ' with the same filter.
                    If oMTAccident.FatherNo.Length = 2 Then
                        ' Single quotes in the parent code are doubled before it goes into the SQL
                        ' literal.
                        Dim strsql As String = "Select * from  MTAccident where substring(AccidentNo,1,2)='" & Replace(oMTAccident.FatherNo, "'", "''") & "' and len(AccidentNo)=4"
                        Dim repm As New ADODB.Recordset
                        repm = G_objService.DB_ExecSelectSQL(strsql, False)
                        If repm.EOF Then
                            oMTAccident.AccidentNo = oMTAccident.FatherNo & "01"
                        Else
                            oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "substring(AccidentNo,1,2)='" & Replace(oMTAccident.FatherNo, "'", "''") & "' and len(AccidentNo)=4", "01")
                        End If
                        ' The recordset is closed in both branches once the existence test is
                        ' done.
                        repm.Close()
                    ElseIf oMTAccident.FatherNo.Length = 4 Then
                        Dim strsql As String = "Select * from  MTAccident where substring(AccidentNo,1,4)='" & Replace(oMTAccident.FatherNo, "'", "''") & "' and len(AccidentNo)=6"
                        Dim repm As New ADODB.Recordset
                        repm = G_objService.DB_ExecSelectSQL(strsql, False)
                        If repm.EOF Then
                            oMTAccident.AccidentNo = oMTAccident.FatherNo & "01"
                        Else
                            oMTAccident.AccidentNo = G_objService.SB_GetNextIndex("MTAccident", "AccidentNo", "substring(AccidentNo,1,4)='" & Replace(oMTAccident.FatherNo, "'", "''") & "' and len(AccidentNo)=6", "01")
                        End If
                        repm.Close()
                    End If
                End If
            End If
            If oMTAccident.SaveToDB Then
                ' Runs only after a successful insert, passing the new AccidentNo as the key.
                PageAfterSaveInit(oMTAccident.AccidentNo, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oMTAccident.ErrorMessage
            End If
        End If
    End Sub

    Private Sub ShowFrObj()
        ' Mirrors SaveToObj field for field; a field added to one needs adding to the other.
        txtAccidentNo.Value = oMTAccident.AccidentNo
        txtAcdNameC.Value = oMTAccident.AcdNameC
        txtAcdNameE.Value = oMTAccident.AcdNameE
        txtRemberCode.Value = oMTAccident.RemberCode
        ctValidFlag.Value = oMTAccident.ValidFlag
        ctDeleteFlag.Value = oMTAccident.DeleteFlag
        mtFatherNo.Value = oMTAccident.FatherNo
        txtNote.Value = oMTAccident.Note
        mtMakingPersonNo.Value = oMTAccident.MakingPersonNo
        dtMakingDate.Value = oMTAccident.Makingdate
        nmAcdSysPoint.Value = oMTAccident.AcdSysPoint
    End Sub

    Private Sub SaveToObj()
        oMTAccident.AccidentNo = txtAccidentNo.Value
        oMTAccident.AcdNameC = txtAcdNameC.Value
        oMTAccident.AcdNameE = txtAcdNameE.Value
        oMTAccident.RemberCode = txtRemberCode.Value
        oMTAccident.ValidFlag = ctValidFlag.Value
        oMTAccident.DeleteFlag = ctDeleteFlag.Value
        oMTAccident.FatherNo = mtFatherNo.Value
        oMTAccident.Note = txtNote.Value
        oMTAccident.MakingPersonNo = mtMakingPersonNo.Value
        oMTAccident.Makingdate = dtMakingDate.Value
        oMTAccident.AcdSysPoint = nmAcdSysPoint.Value
    End Sub

#Region " 权限控制函数 "

    ''' <summary>
    ''' Permissions are applied to the business object first, then to the form controls.
    ''' </summary>
    Private Sub PrvCheck()
        '设置对象的呆/权限
        PageChkPrvObject(0, oMTAccident)
        '设置其他控件的呆/权限（包括HTML标准控件/一般控件/其他控件等）
        PageChkPrvForm(0)

    End Sub

#End Region


End Class
