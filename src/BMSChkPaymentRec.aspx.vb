Imports AWFMSMainBase.SysConst
Imports AWFMSMainBase.CargoFeeConst
Imports System.Web.UI.WebControls
Imports AWSysBase
Imports AWSysBase.SysConst
Imports Tatium.AWFinMain
Imports AWFMSMainBase.SysFunc
''' <summary>
''' ASP.NET page that edits one check note, held in the SvcCheckNote field oChk and keyed by the
''' MainKey query value, which is also stored in lMainKey. On the first request, Page_Load either
''' loads the note and copies it to the controls through ShowFrObj, or fills defaults for a new
''' note. It then locks controls according to the note's flags and the user's group, and builds the
''' tab control's hidden-tab list and account filter. Both fields are rebuilt on every request, so
''' the save click reloads the note, copies the controls back through SaveToObj, saves, and reopens
''' the page on the saved CheckNoteID.
''' </summary>
Public Class BMSChkPaymentRec
    Inherits AWWebSvrCtl.SysPageBase

    ''定义接收单对象
    Public oChk As New Tatium.AWFinMain.SvcCheckNote
    Public lMainKey As Integer

    ''定义屏蔽页签
    Dim strTabInvisible As String = ""

    '页面加载
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The service is attached before any LoadFromDB, SaveToDB or CheckItem call made on oChk
        ' in this request.
        oChk.SetService(G_objService)

        lMainKey = G_objService.SB_MyVal(Me.Request.Params("MainKey"))

        ' ShowFrObj runs only on the first request, so on postback the values the user posted stay
        ' in the controls while oChk is still reloaded for the lock checks below.
        If Page.IsPostBack = False Then
            If lMainKey > 0 Then
                '加载数据
                If oChk.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oChk.ErrorMessage

                    ' The load error is both stored in m_strErrorMsg and written straight into the
                    ' response.
                    Response.Write(oChk.ErrorMessage)

                End If
            Else

                '新增初始显示值
                oChk.MakingDate = Now()
                ' Parameter 101 is the same value used below as the EmployeeNo in the group query.
                oChk.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oChk.DepartmentNo = G_objService.LG_GetParaStr(100)
                oChk.CheckNoteType = 1
                oChk.StatementType = 1
                ShowFrObj()

            End If
        Else
            If lMainKey > 0 Then
                oChk.LoadFromDB(lMainKey)
            End If
        End If

        '锁定
        If oChk.DeleteFlag <> 0 _
            Or oChk.FinishFlag <> 0 _
                Or oChk.PrintFlag <> 0 _
                    Or oChk.CheckOverFlag <> 0 Then

            ' Any one of the four flags being nonzero locks the whole form and the tab control.
            PageLockForm()
            PageLockCtrl(CtlTabExt1)

        End If

        '判断是否过账
        If oChk.CheckItem(oChk.CheckNoteID) Then

            ' The ID test keeps a new note, whose CheckNoteID is 0, editable even when CheckItem
            ' returns True.
            If oChk.CheckNoteID > 0 Then


                mtChkObject.Locked = True
                ctChkCurrType.Locked = True

            End If


        End If

        'Modified by 20121228 对账单客户只查询主帐户
        mtChkObject.SelPara = "ChkObject"

        If oChk.ISFMSFlag = 0 Then
            ' Builds a comma list of tab IDs to hide. With FMS 0, WMS 1 and TMS 0, the list goes
            ' "494", then stays "494", then becomes "494,493".
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "494", ",494")
        End If

        If oChk.ISWMSFlag = 0 Then
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "495", ",495")
        End If

        If oChk.ISTMSFlag = 0 Then
            strTabInvisible = strTabInvisible & IIf(strTabInvisible = "", "493", ",493")
        End If

        'Modified by 20121228 对账单客户只查询主帐户
        CtlTabExt1.FormPageIndex = 5004
        CtlTabExt1.TabInvisible = strTabInvisible
        CtlTabExt1.TabPara(0) = oChk.CheckNoteID
        ' The filter passed to the tabs drops account type '3' and InnerFeetype 2 rows and keeps
        ' only the note's check object, with single quotes doubled.
        If oChk.DepartmentNo = "" Then
            CtlTabExt1.TabPara(1) = " and svcaccount.accountType <>'3' " _
                                  & "   And SvcAccount.FeeObjectNo='" & Replace(oChk.CheckObjectNo, "'", "''") & "' " _
                                  & "And SvcAccount.InnerFeetype <>2 "
        Else
            CtlTabExt1.TabPara(1) = " and svcaccount.accountType <>'3' " _
                                  & " And SvcAccount.FeeObjectNo='" & Replace(oChk.CheckObjectNo, "'", "''") & "' " _
                                  & "And SvcAccount.InnerFeetype <> 2"
        End If



        Dim strGroupSql As String
        Dim rs As ADODB.Recordset
        ' Only the first group row returned for the current user is inspected, both here and for
        ' the group 38 check after PrvCheck.
        strGroupSql = " select UserGroupNo from SysSetUserGroup" _
                          & " where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "

        rs = G_objService.DB_ExecSelectSQL(strGroupSql, False)
        If rs.EOF = False Then
            ' Group 39 unlocks the department field.
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If

        End If

        Dim strDetailSql As String
        Dim rd As ADODB.Recordset
        ' This runs after the posting check, so its result decides the check object's lock: any
        ' detail row locks it and no rows unlock it. A new page queries CheckNoteID=0.
        strDetailSql = "select * from SVCCHECKNOTEDETAIL where CheckNoteID=" & lMainKey
        rd = G_objService.DB_ExecSelectSQL(strDetailSql, False)
        If rd.EOF = False Then
            mtChkObject.Locked = True
        Else
            mtChkObject.Locked = False
        End If
        rd.Close()


        '检查权限
        PrvCheck()
        ' rs is still open from the group query and is read again here, which is why it is closed
        ' only at the end.
        If rs.EOF = False Then
            '集团客服lock
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If
        ' The detail recordset is closed above. This closes the group recordset.
        rs.Close()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        DoSave()
    End Sub
    ''' <summary>
    ''' DoSave never assigns its result, so it returns False, and the save button ignores it.
    ''' </summary>
    Private Function DoSave() As Boolean

        lMainKey = G_objService.SB_MyVal(Me.Request.Params("MainKey"))

        If lMainKey > 0 Then

            ' The status is set to loaded before reloading, so SaveToDB treats this as an update
            ' of the loaded note.
            oChk.ObjStatus = OBJ_STATUS_LOADED
            If oChk.LoadFromDB(lMainKey) Then

                SaveToObj()

                oChk.LatestDate = Now()
                oChk.LatestPersonNo = G_objService.LG_GetParaStr(101)

                If oChk.SaveToDB Then
                    ' On success, a script alert is shown and the browser goes to the same path
                    ' with MainKey set to the saved CheckNoteID, so a new note reopens in edit
                    ' mode.
                    Response.Write("<script>alert('Save Successfully!');" _
                                         & "window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString() & "?MainKey=" & oChk.CheckNoteID & "';" _
                                         & "</script>")
                Else
                    ' On failure, only the message is stored and the posted values stay on the
                    ' page.
                    m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage

                End If

            Else
                m_strErrorMsg = "Load Data Error!" & oChk.ErrorMessage
            End If
        Else

            oChk.SetService(G_objService)
            ' A new note starts from cleared data with status new, so SaveToDB inserts it and
            ' assigns the CheckNoteID that is used in the redirect.
            oChk.ClearData(False)

            oChk.ObjStatus = OBJ_STATUS_NEW

            SaveToObj()

            If oChk.SaveToDB Then
                Response.Write("<script>alert('Save Successfully!');" _
                                     & "window.location.href='" & Request.Url.GetLeftPart(System.UriPartial.Path).ToString() & "?MainKey=" & oChk.CheckNoteID & "';" _
                                     & "</script>")

            Else
                m_strErrorMsg = "Save Data Error!" & oChk.ErrorMessage

            End If

        End If


    End Function

    Private Sub ShowFrObj()

        ' Only a stored value of 1 shows as checked. SaveToObj writes back 1 or 0.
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
        ctAirSeaType.Value = oChk.AirSeaType
        ctImExType.Value = oChk.ImExType
        dtStatementDate.Value = oChk.StatementDate
        ctStatementType.Value = oChk.StatementType
        mtSectionNo.Value = oChk.SectionNo
    End Sub
    Private Sub SaveToObj()


        oChk.ISFMSFlag = IIf(ISFMSFlag.Checked = True, 1, 0)
        oChk.ISWMSFlag = IIf(ISWMSFlag.Checked = True, 1, 0)
        oChk.ISTMSFlag = IIf(ISTMSFlag.Checked = True, 1, 0)
        ' The flow code is taken from FlowNo on every save, including edits, not from
        ' txtCheckNoteFlowCode.
        oChk.CheckNoteFlowCode = oChk.FlowNo(NewFlowChar.ChkNote)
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
        oChk.ChkTotalAmount = nmChkTotalAmount.Value
        oChk.ChkCurrType = ctChkCurrType.Value
        oChk.DepartmentNo = mtDepartmentNo.Value
        oChk.CheckNote = txtCheckNote.Value
        oChk.AirSeaType = ctAirSeaType.Value
        oChk.ImExType = ctImExType.Value
        oChk.StatementDate = dtStatementDate.Value
        oChk.StatementType = ctStatementType.Value
        ' InnerType is not bound to any control and is set to 2 on every save.
        oChk.InnerType = 2 '现金账户改默认同城
        oChk.SectionNo = mtSectionNo.Value
    End Sub

    '权限处理
    Private Sub PrvCheck()


    End Sub

End Class
