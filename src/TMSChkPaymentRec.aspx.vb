Option Strict Off
Public Class TMSChkPaymentRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' The note object shared by Page_Load, DoSave, ShowFrObj and SaveToObj. A new instance is
    ''' created on every request, so each postback must load it again from the database before its
    ''' data can be used.
    ''' </summary>
    Public oChk As New Tatium.AWFinMain.SvcCheckNote
    ''' <summary>
    ''' The record key taken from the MainKey query value. A positive key means an existing note.
    ''' Zero or less means a new note is being entered.
    ''' </summary>
    Public lMainKey As Integer

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oChk.SetService(G_objService)

        lMainKey = G_objService.SB_MyVal(Request("MainKey"))

        If IsPostBack = False Then
            If lMainKey > 0 Then
                ' The form controls are filled from the object only on the first request. On
                ' postbacks the controls keep their posted values, and the object is reloaded only
                ' so that the lock checks below see the stored flags.
                If oChk.LoadFromDB(lMainKey) Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oChk.ErrorMessage
                    Response.Write(oChk.ErrorMessage)
                End If
            Else
                oChk.MakingDate = Now
                oChk.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oChk.DepartmentNo = G_objService.LG_GetParaStr(100)
                oChk.CheckNoteType = 1
                oChk.StatementType = 1
                ShowFrObj()

            End If

        Else
            If lMainKey > 0 Then
                ' The load result is not checked here. If the load fails, the lock checks below
                ' run against whatever data the object holds.
                oChk.LoadFromDB(lMainKey)
            End If
        End If
        ' Any nonzero flag among delete, finish, print and check-over makes the whole form and the
        ' tab control read-only.
        If (oChk.DeleteFlag <> 0 Or oChk.FinishFlag <> 0 Or oChk.PrintFlag <> 0 Or oChk.CheckOverFlag <> 0) Then
            PageLockForm()
            PageLockCtrl(CtlTabExt1)
        End If
        ' For an existing note, the check object and currency cannot be changed when CheckItem
        ' reports true for its ID.
        If oChk.CheckItem(oChk.CheckNoteID) And oChk.CheckNoteID > 0 Then
            mtChkObject.Locked = True
            ctChkCurrType.Locked = True
        End If
        mtChkObject.SelPara = "ChkObject"
        CtlTabExt1.FormPageIndex = 80124
        CtlTabExt1.TabPara(0) = oChk.CheckNoteID
        ' Both branches build the same account filter and differ only in spacing. Single quotes in
        ' the object number are doubled so the value stays inside its SQL string literal.
        If oChk.DepartmentNo = "" Then

            CtlTabExt1.TabPara(1) = " and svcaccount.accountType <>'3'    And SvcAccount.FeeObjectNo='" & Replace(oChk.CheckObjectNo, "'", "''") & "' And SvcAccount.InnerFeetype <>2 "

        Else
            CtlTabExt1.TabPara(1) = " and svcaccount.accountType <>'3'  And SvcAccount.FeeObjectNo='" & Replace(oChk.CheckObjectNo, "'", "''") & "' And SvcAccount.InnerFeetype <> 2"
        End If

        ' This recordset is read twice: group 39 unlocks the department field here, and group 38
        ' locks the whole form at the end of Page_Load.
        Dim str = " select UserGroupNo from SysSetUserGroup where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim rs = G_objService.DB_ExecSelectSQL(str, False)

        If rs.EOF <> True Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 39 Then
                mtDepartmentNo.Locked = False
            End If

        End If

        ' If the note already has any detail row, the check object is locked, because the details
        ' depend on it.
        Dim strdt = "select * from SVCCHECKNOTEDETAIL where CheckNoteID=" & lMainKey
        Dim rsdt = G_objService.DB_ExecSelectSQL(strdt, False)


        If Not rsdt.EOF Then


            mtChkObject.Locked = True

        End If

        '预权限加载
        PrvCheck()

        ' This runs after every other lock and unlock step, so for group 38 the form lock
        ' overrides the department unlock from group 39.
        If rs.EOF <> True Then
            If G_objService.SB_MyVal(rs.Fields("UserGroupNo").Value) = 38 Then
                PageLockForm()
            End If
        End If

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        DoSave()

    End Sub
    ''' <summary>
    ''' An existing note is reloaded and then overwritten with the form values. A new note is
    ''' cleared before the form values are copied in. On success the page redirects to itself with
    ''' the saved key, for example Page.aspx?MainKey=57.
    ''' </summary>
    Private Function DoSave() As Boolean
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        If lMainKey > 0 Then
            ' The status is set before loading so the object saves as an update of the viewed
            ' record rather than as a new insert.
            oChk.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_Viewed
            If oChk.LoadFromDB(lMainKey) Then
                SaveToObj()
                oChk.LatestDate = Now
                oChk.LatestPersonNo = G_objService.LG_GetParaStr(101)
                If oChk.SaveToDB Then
                    Response.Write("<script>alert('Save Successfully!');" + _
                    "window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" + CStr(oChk.CheckNoteID) + "';</script>")

                Else
                    m_strErrorMsg = "Save Data Error!" + oChk.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Load Data Error!" + oChk.ErrorMessage
            End If

        Else
            oChk.SetService(G_objService)
            ' The object is emptied and marked Init so that SaveToDB inserts a new record and
            ' assigns CheckNoteID, which the redirect then uses.
            oChk.ClearData(False)
            oChk.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatus_Init
            SaveToObj()
            If Not oChk.SaveToDB Then
                m_strErrorMsg = "Save Data Error!" + oChk.ErrorMessage
            Else
                Response.Write("<script>alert('Save Successfully!');" + _
                "window.location.href='" + Request.Url.GetLeftPart(UriPartial.Path).ToString + "?MainKey=" + CStr(oChk.CheckNoteID) + "';</script>")
            End If
        End If

    End Function


    ''' <summary>
    ''' Copies the object fields into the controls. This is the reverse of SaveToObj, so any new
    ''' field has to be added to both.
    ''' </summary>
    Private Sub ShowFrObj()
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
        ' The flow code always comes from FlowNo(1), not from txtCheckNoteFlowCode, so edits made
        ' in that box are not saved.
        oChk.CheckNoteFlowCode = oChk.FlowNo(1)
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
        ' Every note saved by this page gets inner type 2, whatever the form shows.
        oChk.InnerType = 2 'Payment rec
        oChk.SectionNo = mtSectionNo.Value

    End Sub
    Private Sub PrvCheck()

    End Sub
End Class
