' Edits one inbound stock header record held in oInMain. Page_Load either loads it by m_lKeyID or
' fills a new one with defaults from session parameters, and ShowFrObj copies it into the
' controls. On save, SaveToObj copies the control values back and DoSave either updates the stored
' record or inserts a new one and passes its ID to PageAfterSaveInit. PrvCheck locks the form when
' the loaded record has a commit or confirm flag set, and DoSave refuses to update such a record.
Imports AWSysBase
Imports Tatium.AWWMSMain


Partial Class JXCInMainRec
    Inherits AWWebSvrCtl.SysPageBase

    ''' <summary>
    ''' A new object is built on every request, so on postback its state comes only from LoadFromDB
    ''' and from what SaveToObj copies in.
    ''' </summary>
    Public oInMain As MMSInMain = New MMSInMain


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The service is set first because every later LoadFromDB and SaveToDB call goes through
        ' it.
        oInMain.SetService(G_objService)

        If IsPostBack = False Then
            ' A key above zero means an existing record; zero or less means a new entry.
            If m_lKeyID > 0 Then

                If oInMain.LoadFromDB(m_lKeyID) Then
                    ShowFrObj()
                Else
                    ' ShowFrObj is skipped here, so the controls stay empty and the raw error text
                    ' is written into the response.
                    m_strErrorMsg = "Load Data Error!" & oInMain.ErrorMessage
                    Me.Response.Write(oInMain.ErrorMessage)
                End If

            Else
                ' Department, making person, receiving person and warehouse come from session
                ' parameters, and both dates are set to the current time.
                oInMain.DepartmentNo = G_objService.LG_GetParaStr(SysConst.SysParaID_Br)
                oInMain.MakingDate = Now()
                oInMain.MakingPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaID_Emp)
                oInMain.InPersonNo = G_objService.LG_GetParaStr(SysConst.SysParaID_Emp)
                oInMain.InMainDate = Now()
                oInMain.WareHouseNo = G_objService.LG_GetParaStr(SysConst.SysParaID_Cd)
                '20150128 add CustomerNo
                oInMain.InCustomerNo = G_objService.DB_GetSystemValue(SysIDConstants.SysOwnerNoIDX)

                ShowFrObj()


            End If
        Else
            If m_lKeyID > 0 Then
                ' The return value is ignored; if the load fails, the flags stay unset and
                ' PrvCheck will not lock the form.
                oInMain.LoadFromDB(m_lKeyID)
            End If
        End If

        CtlTabExt1.FormPageIndex = FormPageIdxConst.WMSInMainRec
        CtlTabExt1.TabPara(0) = m_lKeyID

        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)

        mtInCustomerNo.SelPara = "InCustomerNo"
        mtCustomerContactor.SelPara = "CustomerContactor"
        mtVenderNo.SelPara = "VenderNo"


        '20150128 changed
        m_lInputChkIdx = FormPageIdxConst.InStkInMainRec

        ' On postback this runs during Load, before BtnSave_ServerClick, and Load reads the stored
        ' record first so that its flags are known.
        PrvCheck()

    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick

        DoSave()

    End Sub


    Private Function DoSave() As Boolean

        If m_lKeyID > 0 Then
            ' The record is reloaded before form values are copied on, so fields the form never
            ' writes back, such as amount, quantity and the flags, keep their stored values.
            If oInMain.LoadFromDB(m_lKeyID) Then
                SaveToObj()
                ' For example, CommitFlag 0 and ConfirmFlag 1 make the Or true and the Not false,
                ' so AndAlso skips SaveToDB and the error branch runs.
                If Not (oInMain.CommitFlag > 0 Or oInMain.ConfirmFlag > 0) AndAlso oInMain.SaveToDB() Then
                    Me.ViewState("VS_ObjStatus") = SysConst.SysObjStatusConstants.ReadOnly
                Else
                    m_strErrorMsg = "objStatus=" & oInMain.ObjStatus & "Save Data Error!" & oInMain.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oInMain.ErrorMessage & "Key=" & m_lKeyID
            End If

        Else
            SaveToObj()

            ' A new record is not reloaded; the InMainID it receives on save is what
            ' PageAfterSaveInit receives.
            If oInMain.SaveToDB() Then
                '20150204 modified
                PageAfterSaveInit(oInMain.InMainID, "", 0)
            Else
                m_strErrorMsg = "Save Data Error!" & oInMain.ErrorMessage
            End If


        End If

    End Function

    Private Sub ShowFrObj()

        txtInMainCode.Value = oInMain.InMainCode
        ctInMainType.Value = oInMain.InMainType
        dtInMainDate.Value = oInMain.InMainDate
        txtInMainNote.Value = oInMain.InMainNote
        dtMakingDate.Value = oInMain.MakingDate
        mtMakingPersonNo.Value = oInMain.MakingPersonNo
        mtInPersonNo.Value = oInMain.InPersonNo
        mtDepartmentNo.Value = oInMain.DepartmentNo
        txtInMainFlowNo.Value = oInMain.InMainFlowNo
        mtWareHouseNo.Value = oInMain.WareHouseNo
        mtVenderNo.Value = oInMain.VenderNo
        mtInCustomerNo.Value = oInMain.InCustomerNo

        mtCustomerContactor.Value = oInMain.CustomerContactor
        txtCustomerTel.Value = oInMain.CustomerTel
        txtCustomerFax.Value = oInMain.CustomerFax
        txtCustomerEmail.Value = oInMain.CustomerEmail
        txtCustomerCode.Value = oInMain.CustomerCode
        nmInMainAmount.Value = oInMain.InMainAmount
        nmInMainQty.Value = oInMain.InMainQty

    End Sub

    Private Sub SaveToObj()


        ' InMainAmount and InMainQty are shown by ShowFrObj but never copied back, so the form
        ' cannot change them.
        oInMain.InMainCode = txtInMainCode.Value
        oInMain.InMainType = ctInMainType.Value
        oInMain.InMainDate = dtInMainDate.Value
        oInMain.InMainNote = txtInMainNote.Value
        oInMain.MakingDate = dtMakingDate.Value
        oInMain.MakingPersonNo = mtMakingPersonNo.Value
        oInMain.InPersonNo = mtInPersonNo.Value
        oInMain.DepartmentNo = mtDepartmentNo.Value
        oInMain.InMainFlowNo = txtInMainFlowNo.Value
        oInMain.WareHouseNo = mtWareHouseNo.Value
        oInMain.VenderNo = mtVenderNo.Value
        oInMain.InCustomerNo = mtInCustomerNo.Value
        oInMain.CustomerContactor = mtCustomerContactor.Value
        oInMain.CustomerTel = txtCustomerTel.Value
        oInMain.CustomerFax = txtCustomerFax.Value
        oInMain.CustomerEmail = txtCustomerEmail.Value
        oInMain.CustomerCode = txtCustomerCode.Value
    End Sub


    Private Sub PrvCheck()

        ' Only a stored record has an ID above zero, so a new entry is never locked.
        If oInMain.InMainID > 0 Then
            If oInMain.CommitFlag > 0 Or oInMain.ConfirmFlag > 0 Then
                PageLockForm()
            End If

        End If
    End Sub

End Class
