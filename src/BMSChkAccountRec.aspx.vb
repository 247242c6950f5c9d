' Runs the edit page for one SvcCheckNote record, with the record key taken from the MainKey
' request value. Page_Load loads an existing record, or fills defaults for a new one, and shows it
' through ShowFrObj. It then locks controls based on the record's flags, its detail rows and the
' user's group. It also sets up the tab control for either the receivable side (MatchIndex 1) or
' the payable side (MatchIndex 2). Save copies the controls back through SaveToObj, writes and
' recalculates the record, and redirects with MainKey and MatchIndex so the page reloads.
Imports AWSysBase
Imports Tatium.AWFinMain
Imports AWWebSvrCtl
Imports ADODB
Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports Newtonsoft.Json
Imports System.Web.UI

Public Class BMSChkAccountRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by Page_Load, DoSave, ShowFrObj and SaveToObj, and created anew for each request;
    ''' SetService must be called before it is loaded or saved.
    ''' </summary>
    Public oChk As New SvcCheckNote            '账单主表
    ''' <summary>
    ''' Values above zero mean an existing record, while zero or less means a new record is being
    ''' made.
    ''' </summary>
    Public lMainKey As Integer                 '账单主键
    ''' <summary>
    ''' Taken from the request on every load; 1 picks the receivable tab set, 2 the payable one, and
    ''' any other value leaves the tab setup untouched.
    ''' </summary>
    Public MatchIndex As Integer
    ''' <summary>
    ''' Comma-separated list of tab ids to hide, built up in Page_Load.
    ''' </summary>
    Dim strTabInvisible As String = ""
#Region " Web 窗体设计器生成的代码 "
    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意: 以下代码是 Web 窗体设计器所必需的。
        '不要使用代码编辑器修改它。
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' On postback the record is not reloaded here, so the flag and CheckItem tests below see oChk
    ''' as it is right after SetService.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置初始化页的用户代码
        Call oChk.SetService(G_objService)
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oChk.LoadFromDB(lMainKey) Then
                    Call ShowFrObj()
                    ctChkCurrType.Locked = True
                Else
                    ' On a failed load the controls stay unfilled, and the error text is written
                    ' raw into the response.
                    m_strErrorMsg = "Load Data Error!" & oChk.ErrorMessage
                    Response.Write(oChk.ErrorMessage)
                End If
            Else
                ' Defaults for a new record come from login parameters; parameter 101 is also the
                ' employee number used for the user-group lookup below.
                oChk.MakingDate = Now
                oChk.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oChk.DepartmentNo = G_objService.LG_GetParaStr(100)
                oChk.SectionNo = G_objService.LG_GetParaStr(111)
                Call ShowFrObj()
            End If
        Else
        End If
        ' If any one of the delete, finish or print flags is set, the whole form is locked.
        If oChk.DeleteFlag Or oChk.FinishFlag Or oChk.PrintFlag Then
            Call PageLockForm()
        End If
        ' CheckItem is only honoured for a saved record (ID above zero), and then the object and
        ' type fields are fixed.
        If oChk.CheckItem(oChk.CheckNoteID) And oChk.CheckNoteID > 0 Then
            mtChkObject.Locked = True
            ctAirSeaType.Locked = True
            ctImExType.Locked = True
            ctInnerFeeType.Locked = True
        End If
        mtChkObject.SelPara = "ChkObject"
        ' Stays -1 when MatchIndex is neither 1 nor 2, and that value goes into the
        ' CreditDebitType filter unchanged.
        Dim CheckNoteDirect As Integer = -1
        MatchIndex = G_objService.SB_MyVal(Request("MatchIndex"))
        ' IIf avoids a leading comma. For example, with only ISWMSFlag set, the list becomes
        ' "476,497,474,473".
        If MatchIndex = 1 Then   '应收
            If oChk.ISFMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "476", ",476")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "497", ",497")
            End If
            If oChk.ISWMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "475", ",475")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "496", ",496")
            End If
            If oChk.ISTMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "474", ",474")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "473", ",473")
            End If
            CtlTabExt1.FormPageIndex = 5000
            CtlTabExt1.TabInvisible = strTabInvisible
            ' This overrides the value ShowFrObj loaded, so a saved ChkCdtDbtType always follows
            ' MatchIndex and not the stored record.
            ctChkCdtDbtType.Value = 1   '应收应付
            CheckNoteDirect = 1
        ElseIf MatchIndex = 2 Then  '应付
            If oChk.ISFMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "480", ",480")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "499", ",499")
            End If
            If oChk.ISWMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "479", ",479")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "498", ",498")
            End If
            If oChk.ISTMSFlag = 0 Then
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "478", ",478")
                strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "477", ",477")
            End If
            CtlTabExt1.FormPageIndex = 5001
            CtlTabExt1.TabInvisible = strTabInvisible
            ctChkCdtDbtType.Value = 0   '应收应付
            CheckNoteDirect = 0
        End If
        ' TabPara(1) is an SQL fragment starting with "and". It keeps accounts of the chosen
        ' direction and leaves out accountType 3.
        CtlTabExt1.TabPara(0) = oChk.CheckNoteID
        CtlTabExt1.TabPara(1) = "  and svcaccount.accountType <>'3'   And SvcAccount.CreditDebitType= " & CheckNoteDirect
        ' Single quotes in the employee number are doubled so they stay inside the string literal.
        Dim strSetUserSql As String = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim reSetUserSql As Recordset = G_objService.DB_ExecSelectSQL(strSetUserSql, False)
        If Not reSetUserSql.EOF Then
            ' Only the first row of the result is read; group 39 unlocks the department field.
            If G_objService.SB_MyVal(reSetUserSql.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If
        End If
        Dim strSql As String = ""
        ' If the record has at least one detail row, the check object can no longer be changed.
        strSql = "select * from SVCCHECKNOTEDETAIL where CheckNoteID=" & lMainKey
        Dim rs As Recordset = G_objService.DB_ExecSelectSQL(strSql, False)
        If Not rs.EOF Then
            mtChkObject.Locked = True
        End If
        rs.Close()
        Call PrvCheck()
        ' The group 38 lock runs last, so it overrides the other per-field settings, including the
        ' group 39 unlock.
        If Not reSetUserSql.EOF Then
            If G_objService.SB_MyVal(reSetUserSql.Fields("UserGroupNo").Value) = 38 Then
                Call PageLockForm()
            End If
        End If
        reSetUserSql.Close()
    End Sub

#Region "按钮事件"

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Call Me.DoSave()
    End Sub

    ''' <summary>
    ''' Reads MainKey again and uses its own SvcCheckNote to set the finish flag to 1. In every case
    ''' it redirects to this page, keeping MatchIndex.
    ''' </summary>
    Private Sub BtnFishFlag_ServerClick(sender As Object, e As EventArgs) Handles BtnFishFlag.ServerClick
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If lMainKey > 0 Then
            Dim objCheckNote As New SvcCheckNote
            objCheckNote.SetService(G_objService)
            If objCheckNote.ChangeFinishFlag(lMainKey, 1) = True Then
                Response.Write("<script>alert('更新完成状态成功!');window.location.href='" &
                               Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & objCheckNote.CheckNoteID & "&MatchIndex=" & G_objService.SB_MyVal(Request("MatchIndex")) & "';</script>")
            Else
                ' The object's error message is placed inside a JavaScript alert string.
                Response.Write("<script>alert('" & objCheckNote.ErrorMessage & "');window.location.href='" &
                               Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & objCheckNote.CheckNoteID & "&MatchIndex=" & G_objService.SB_MyVal(Request("MatchIndex")) & "';</script>")
            End If
        Else
            Response.Write("<script>alert('更至完成状态失败，非有效数据，请检查!');window.location.href='" &
                           Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MatchIndex=" & G_objService.SB_MyVal(Request("MatchIndex")) & "';</script>")
        End If
    End Sub

    ''' <summary>
    ''' Page_Load runs before this handler, so ctChkCdtDbtType already holds the MatchIndex-driven
    ''' value when SaveToObj reads it.
    ''' </summary>
    Private Function DoSave() As Boolean
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        If lMainKey > 0 Then    '有主表
            Call oChk.SetService(G_objService)
            oChk.ObjStatus = SysConst.SysObjStatusConstants.SM_ObjStatusDataOld
            ' If the reload fails, nothing is saved and no message is set.
            If oChk.LoadFromDB(lMainKey) Then
                Call SaveToObj()
                ' The latest-change stamp is set after SaveToObj so the form cannot override it.
                oChk.LatestDate = Now
                oChk.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If oChk.SaveToDB Then
                    ' Recalculation runs only after a successful save, and it uses the saved
                    ' CheckNoteID.
                    Call oChk.RecalculateCheckNote(oChk.CheckNoteID, 0)
                    Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oChk.CheckNoteID & "&MatchIndex=" & G_objService.SB_MyVal(Request("MatchIndex")) & "';</script>")
                Else
                    m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage
                End If
            End If
        Else
            Call oChk.SetService(G_objService)
            ' Clears any state left from Page_Load before the form values are copied in.
            oChk.ClearData(False)
            oChk.ObjStatus = SysConst.SysObjStatusConstants.SM_ObjStatusDataNew
            Call SaveToObj()
            oChk.InnerType = 3
            ' Set after SaveToObj, so the generated flow number replaces whatever
            ' txtCheckNoteFlowCode held.
            oChk.CheckNoteFlowCode = CType(oChk, Tatium.AWFinMain.SvcCheckNote).FlowNo(0)

            If Not oChk.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage
            Else
                Call CType(oChk, Tatium.AWFinMain.SvcCheckNote).RecalculateCheckNote(oChk.CheckNoteID, 0)
                Response.Write("<script>alert('Save Successfully!');window.location.href='" & Request.Url.GetLeftPart(UriPartial.Path).ToString() & "?MainKey=" & oChk.CheckNoteID & "&MatchIndex=" & G_objService.SB_MyVal(Request("MatchIndex")) & "';</script>")
            End If
        End If
    End Function
#End Region

    ''' <summary>
    ''' Copies the record into the controls; a module flag shows as checked only when its value
    ''' equals 1.
    ''' </summary>
    Private Sub ShowFrObj()
        ISFMSFlag.Checked = IIf(oChk.ISFMSFlag = 1, True, False)
        ISWMSFlag.Checked = IIf(oChk.ISWMSFlag = 1, True, False)
        ISTMSFlag.Checked = IIf(oChk.ISTMSFlag = 1, True, False)
        txtCheckNoteFlowCode.Value = oChk.CheckNoteFlowCode
        txtCheckNoteCode.Value = oChk.CheckNoteCode
        mtMakingPersonNo.Value = oChk.MakingPersonNo
        dtMakingDate.Value = oChk.MakingDate
        mtChkObject.Value = oChk.CheckObjectNo
        ctCheckNoteType.Value = oChk.CheckNoteType
        ctInnerFeeType.Value = oChk.InnerFeeType
        mtCheckContactNo.Value = oChk.CheckContactNo
        txtCheckContactTel.Value = oChk.CheckContactTel
        txtCheckContactEmail.Value = oChk.CheckContactEmail
        ctChkCdtDbtType.Value = oChk.ChkCdtDbtType
        nmChkTotalAmount.Value = oChk.ChkTotalAmount
        ctChkCurrType.Value = oChk.ChkCurrType
        mtDepartmentNo.Value = oChk.DepartmentNo
        txtCheckNote.Value = oChk.CheckNote
        mtSectionNo.Value = oChk.SectionNo
        ctAirSeaType.Value = oChk.AirSeaType
        ctImExType.Value = oChk.ImExType
    End Sub

    ''' <summary>
    ''' Reverse of ShowFrObj: checked boxes store 1 and unchecked ones 0. Read-only fields such as
    ''' ChkTotalAmount are not copied back.
    ''' </summary>
    Private Sub SaveToObj()
        oChk.ISFMSFlag = IIf(ISFMSFlag.Checked = True, 1, 0)
        oChk.ISWMSFlag = IIf(ISWMSFlag.Checked = True, 1, 0)
        oChk.ISTMSFlag = IIf(ISTMSFlag.Checked = True, 1, 0)
        oChk.CheckNoteFlowCode = txtCheckNoteFlowCode.Value
        oChk.CheckNoteCode = txtCheckNoteCode.Value
        oChk.MakingPersonNo = mtMakingPersonNo.Value
        oChk.MakingDate = dtMakingDate.Value
        oChk.CheckObjectNo = mtChkObject.Value
        oChk.CheckNoteType = ctCheckNoteType.Value
        oChk.InnerFeeType = ctInnerFeeType.Value
        oChk.CheckContactNo = mtCheckContactNo.Value
        oChk.CheckContactTel = txtCheckContactTel.Value
        oChk.CheckContactEmail = txtCheckContactEmail.Value
        oChk.ChkCdtDbtType = ctChkCdtDbtType.Value
        oChk.ChkCurrType = ctChkCurrType.Value
        oChk.DepartmentNo = mtDepartmentNo.Value
        oChk.SectionNo = mtSectionNo.Value
        oChk.CheckNote = txtCheckNote.Value
        oChk.AirSeaType = ctAirSeaType.Value
        oChk.ImExType = ctImExType.Value
    End Sub

#Region "保存前其它检查"
    ''' <summary>
    ''' Empty hook; it is called from Page_Load before the group 38 lock.
    ''' </summary>
    Private Sub PrvCheck()
    End Sub
#End Region
End Class
