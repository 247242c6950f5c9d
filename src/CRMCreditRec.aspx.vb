' Edit page for a customer credit record, keyed by the numeric MainKey request value. On first
' load it reads the record into the form controls, and on save it copies the controls back into
' the record object and writes it. A positive key edits the existing record, while zero or less
' creates a new one with a generated credit number. Both paths refuse the save when another
' non-deleted record exists for the same customer. Edits also push the new limit and deadline to
' rows associated with this record and log limit changes to SysAccLog, with ViewState carrying the
' previously stored limit and deadline between requests.
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AWWebSvrCtl
Imports AWWebSvrCtl.CustomControls
Imports AWSysBase

Public Class CRMCreditRec
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtCRMCreditNo As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents mtCRMBaseNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents nmCreditLimit As Global.AWWebSvrCtl.CustomControls.CtlNumber
    Protected WithEvents dtCreditDeadline As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctAssociateFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents ctCRMBaseCSFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents dtMakingdate As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents txtRemark As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    ''' <summary>
    ''' A fresh object on each request, filled either by LoadFromDB or by SaveToObj; SetService in
    ''' Page_Load runs before either.
    ''' </summary>
    Private oCRMCredit As New AWCRMBase.CRMCreditTB
    ''' <summary>
    ''' Holds the numeric record key from MainKey; -1 or 0 sends BtnSave_ServerClick down the create
    ''' path.
    ''' </summary>
    Public strTaskID As Integer = -1
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMCredit.SetService(G_objService)
        ' Read on every request, postbacks included, so the save handler works with the same key
        ' the page was opened with.
        strTaskID = G_objService.SB_MyVal(Request("MainKey"))
        If Not IsPostBack Then
            ' Loading happens only on the first request; on postback the controls keep the user's
            ' posted values, which a reload would overwrite.
            If strTaskID > 0 Then
                If oCRMCredit.LoadFromDB(strTaskID) Then
                    ShowFrObj()
                    ' SaveToObj always sets LockFlag to 1, so any record saved through this page
                    ' opens with these controls locked afterwards.
                    If oCRMCredit.LockFlag = 1 Then
                        mtCRMBaseNo.Locked = True
                        nmCreditLimit.Locked = True
                        dtCreditDeadline.Locked = True
                        ctValidFlag.Locked = True
                        ctCRMBaseCSFlag.Locked = True
                        txtRemark.Locked = True
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMCredit.ErrorMessage
                    Response.Write(oCRMCredit.ErrorMessage)
                End If
            Else
            End If
        Else
        End If
        ' Tab settings are applied on every request, with the record key as the tab's first
        ' parameter.
        CtlTabExt1.FormPageIndex = 4005
        CtlTabExt1.TabPara(0) = strTaskID
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        m_lInputChkIdx = 7006
        PrvCheck()
    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim strSql As String
        Dim rsTab As DataTable
        If strTaskID > 0 Then
            ' The stored record is reloaded before saving, so the customer comparison uses the
            ' database value rather than the form.
            If oCRMCredit.LoadFromDB(strTaskID) Then
                ' The duplicate check runs only when the customer changed and excludes this
                ' record's own TaskID. For example, record 12 moved from customer C1 to C2 is
                ' refused if any other non-deleted row has CRMBaseNo C2.
                If oCRMCredit.CRMBaseNo <> mtCRMBaseNo.Value Then
                    strSql = "select * from CRMCreditTB where DeleteFlag=0 and TaskID <>" & strTaskID & " and  CRMBaseNo='" & G_objService.SB_FormatSQLString(mtCRMBaseNo.Value) & "'"
                    rsTab = G_objService.DB_ExecSelectSQLTable(strSql, False)
                    If rsTab IsNot Nothing Then
                        If rsTab.Rows.Count > 0 Then
                            Response.Write("<script >alert('" & "该客户授信已存在,不可重复保存！" & "');</script>")
                            Exit Sub
                        End If
                    End If
                End If
                SaveToObj()
                If oCRMCredit.SaveToDB() Then
                    ViewState("VS_ObjStatus") = AWSysBase.SysConst.SysObjStatusConstants.EditMode
                    ' Copies the posted limit and deadline onto non-deleted rows whose AssociateID
                    ' equals this key. SaveToObj stores this record with AssociateID 0, so the
                    ' record itself is not matched.
                    G_objService.DB_ExecUpdateSQL("update CRMCreditTB set CreditLimit=" & G_objService.SB_MyVal(nmCreditLimit.Value) & ",CreditDeadline='" & G_objService.SB_FormatSQLString(dtCreditDeadline.Value) & "' where DeleteFlag=0 and AssociateID=" & strTaskID & "", False)
                    ' The old values come from ViewState set when the record was shown or last
                    ' saved, so the change is measured against what was stored. A log entry is written only
                    ' when the limit changed. A deadline-only change writes no log.
                    If oCRMCredit.CreditLimit <> G_objService.SB_MyVal(ViewState("CreditLimit")) Then
                        Dim strLog As String = "授信额度修改记录! 授信额度从：" & G_objService.SB_MyVal(ViewState("CreditLimit")) & "修改为：" & oCRMCredit.CreditLimit & "；"
                        strLog = strLog & "授信截止日期从：" & G_objService.SB_MyTrim(ViewState("CreditDeadline")) & "修改为：" & oCRMCredit.CreditDeadline & "。"
                        Dim strLogSQL As String = GetAccLogSQL(0, -1, strLog, oCRMCredit.CreditLimit, strTaskID, 4)
                        G_objService.DB_ExecUpdateSQL(strLogSQL, False)
                    End If
                    ' Resets the baseline so a second save from the same page compares against the
                    ' values just saved, not the originally loaded ones.
                    ViewState("CreditLimit") = oCRMCredit.CreditLimit
                    ViewState("CreditDeadline") = oCRMCredit.CreditDeadline

                Else
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oCRMCredit.ObjStatus) & "Save Data Error!" & oCRMCredit.ErrorMessage
                    Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMCredit.ErrorMessage & "Key=" & strTaskID
                Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
            End If
        Else
            '先验证客户授信是否存在，若已存在则不再保存
            strSql = "select * from CRMCreditTB where DeleteFlag=0 and CRMBaseNo='" & G_objService.SB_FormatSQLString(mtCRMBaseNo.Value) & "'"
            ' On creation there is no key to exclude, so any non-deleted row for the customer
            ' blocks the save.
            rsTab = G_objService.DB_ExecSelectSQLTable(strSql, False)
            If rsTab IsNot Nothing Then
                If rsTab.Rows.Count > 0 Then
                    Response.Write("<script >alert('" & "该客户授信已存在，不可以重复保存！" & "');</script>")
                    Exit Sub
                End If
            End If

            SaveToObj()
            ' The credit number is assigned only on creation; SaveToObj never sets it, so edits
            ' keep the loaded number.
            oCRMCredit.CRMCreditNo = makeCRMCreditNo()
            If oCRMCredit.SaveToDB Then
                PageAfterSaveInit(oCRMCredit.TaskID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oCRMCredit.ErrorMessage
                Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Stores the loaded limit and deadline in ViewState as the baseline for the change log in
    ''' BtnSave_ServerClick, then fills each control from the record.
    ''' </summary>
    Private Sub ShowFrObj()
        ViewState("CreditLimit") = oCRMCredit.CreditLimit
        ViewState("CreditDeadline") = oCRMCredit.CreditDeadline
        txtCRMCreditNo.Value = oCRMCredit.CRMCreditNo
        mtCRMBaseNo.Value = oCRMCredit.CRMBaseNo
        nmCreditLimit.Value = oCRMCredit.CreditLimit
        dtCreditDeadline.Value = oCRMCredit.CreditDeadline
        ctValidFlag.Value = oCRMCredit.ValidFlag
        ctAssociateFlag.Value = oCRMCredit.AssociateFlag
        mtMakingPersonNo.Value = oCRMCredit.MakingPersonNo
        dtMakingdate.Value = oCRMCredit.Makingdate
        ctCRMBaseCSFlag.Value = oCRMCredit.CRMBaseCSFlag
        txtRemark.Value = oCRMCredit.Remark

    End Sub
    ''' <summary>
    ''' Copies the editable controls into the record and stamps the current user name and time into
    ''' the making, last-edit and lock fields. This runs on edits too, so the original maker and
    ''' date are replaced, AssociateFlag, AssociateID and DeleteFlag are reset to 0, and the record
    ''' is marked locked.
    ''' </summary>
    Private Sub SaveToObj()
        oCRMCredit.CRMBaseNo = mtCRMBaseNo.Value
        oCRMCredit.CreditLimit = nmCreditLimit.Value
        oCRMCredit.CreditDeadline = dtCreditDeadline.Value
        oCRMCredit.ValidFlag = ctValidFlag.Value
        oCRMCredit.AssociateFlag = 0
        oCRMCredit.AssociateID = 0
        oCRMCredit.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.UserName)
        oCRMCredit.Makingdate = Now()
        oCRMCredit.LastPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.UserName)
        oCRMCredit.LastDate = Now()
        oCRMCredit.DeleteFlag = 0
        oCRMCredit.CRMBaseCSFlag = ctCRMBaseCSFlag.Value
        oCRMCredit.LockFlag = 1
        oCRMCredit.LockDate = Now()
        oCRMCredit.LockPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaConstants.UserName)
        oCRMCredit.Remark = txtRemark.Value
    End Sub
    ''' <summary>
    ''' Empty; Page_Load calls it last, after setting m_lInputChkIdx.
    ''' </summary>
    Private Sub PrvCheck()

    End Sub
    '写日志
    Public Function GetAccLogSQL(ByVal lLogType As Integer, ByVal lInvoID As Integer, ByVal strNote As String, ByVal cOverFeeAmount As Decimal, _
                                ByVal strObjectNo As String, ByVal lObjectType As Integer) As String
        '生成sql语句
        Dim strSQL As String
        ' Builds, but does not run, an insert into SysAccLog: lInvoID fills AccountID and
        ' cOverFeeAmount fills OverFeeAmount. The save handler passes type 0, account -1, the new
        ' limit and object type 4. The time and user are taken when the string is built, text
        ' values go through SB_FormatSQLString, and numbers are concatenated as they are.
        strSQL = "Insert Into SysAccLog ("
        strSQL = strSQL & "AccLogType,"
        strSQL = strSQL & "AccountID,"
        strSQL = strSQL & "OperateDate,"
        strSQL = strSQL & "OperatePersonNo,"
        strSQL = strSQL & "OverFeeAmount,"
        strSQL = strSQL & "OperateNote,"
        strSQL = strSQL & "ObjectNo,"
        strSQL = strSQL & "ObjectType"
        strSQL = strSQL & ") Values("
        strSQL = strSQL & lLogType & ","
        strSQL = strSQL & lInvoID & ","
        strSQL = strSQL & "'" & G_objService.SB_GetTimeNow() & "',"                      '--操作时间
        strSQL = strSQL & "'" & G_objService.LG_GetParaStr(SysConst.SysParaConstants.UserName) & "',"      '--操作人
        strSQL = strSQL & cOverFeeAmount & ","                                    '--操作相关费用
        strSQL = strSQL & "'" & G_objService.SB_FormatSQLString(strNote) & "',"                        '--操作内容
        strSQL = strSQL & "'" & G_objService.SB_FormatSQLString(strObjectNo) & "',"
        strSQL = strSQL & lObjectType
        strSQL = strSQL & ")"
        Return strSQL
    End Function

    '生成客户授信编号
    Public Function makeCRMCreditNo() As String
        Dim NewCRMCreditNo As String = ""
        Dim IncNo As String = ""
        Dim rsTab As DataTable = Nothing
        Dim StompMask As String
        StompMask = G_objService.LG_GetParaStr(SysConst.SysParaConstants.StompMask)
        ' The prefix is the StompMask parameter, then "SX", then the two-digit year and two-digit
        ' month. For example, mask "AB" gives "ABSX" plus four date digits, an 8-character prefix.
        NewCRMCreditNo = StompMask & "SX" & Format(Now, "yyMM")
        Dim TenLen As Integer
        TenLen = Len(NewCRMCreditNo)
        ' Asks SB_GetNextIndex for the next sequence among numbers that start with the prefix and
        ' are exactly prefix length plus 4 characters long (12 in the example), passing "0001" as
        ' its last argument.
        IncNo = G_objService.SB_GetNextIndex("CRMCreditTB", "CRMCreditNo", "substring(CRMCreditNo,1," & TenLen & ")='" & NewCRMCreditNo & "'" & "and len(CRMCreditNo)=" & TenLen + 4, "0001")
        ' A result longer than four characters is used as the whole number; otherwise it is a
        ' four-digit sequence appended to the prefix, e.g. "ABSX" + date digits + "0001".
        If IncNo.Length > 4 Then
            NewCRMCreditNo = IncNo
        Else
            NewCRMCreditNo = NewCRMCreditNo & IncNo
        End If
        Return NewCRMCreditNo
    End Function
End Class
