' Edits one stock-import header record: on first load it either fills the form from a stored
' record or seeds a new one with defaults, and on save it copies the form back into the same data
' object and writes it. ShowFrObj and SaveToObj are mirror mappings between the controls and
' oWMSTsImpStkMain, so a field added to one should be added to the other. The page's key ID
' decides between the edit path and the create path. Permission checks run on every request, after
' any data has been loaded.
Imports System.Transactions
Imports Tatium.AWWMSMain
Imports Tatium.SysInterface
Imports AWSysBase.SysConst

Public Class WMSTsImpStkRec
    Inherits AWWebSvrCtl.SysPageBase

    '页面要加载的数据对象
    Public oWMSTsImpStkMain As New Tatium.AWWMSMain.WMSTsImpStkMain

    '页面加载
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '设置页面的数据服务对象
        oWMSTsImpStkMain.SetService(G_objService)

        ' Runs only on the first request, because on postbacks the controls already hold the
        ' user's values and reloading would overwrite them.
        If Not IsPostBack Then
            If (m_lKeyID > 0) Then
                ' A positive key means an existing record, which must load successfully before it
                ' is shown.
                If (oWMSTsImpStkMain.LoadFromDB(m_lKeyID)) Then
                    ShowFrObj()

                    ' A record whose ConfirmFlag is above zero is locked against editing.
                    If oWMSTsImpStkMain.ConfirmFlag > 0 Then
                        PageLockForm()
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oWMSTsImpStkMain.ErrorMessage
                    Response.Write(oWMSTsImpStkMain.ErrorMessage)
                End If
            Else
                ' A new record is prefilled with the current time and with values read from the
                ' service parameters, so the user starts with them set.
                oWMSTsImpStkMain.MakingDate = Now()
                oWMSTsImpStkMain.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oWMSTsImpStkMain.DepartmentNo = G_objService.LG_GetParaStr(100)
                oWMSTsImpStkMain.WareHouseNo = G_objService.LG_GetParaStr(110)
                ShowFrObj()
            End If
        End If

        '设置选项卡
        Me.CtlTabExt1.FormPageIndex = 10040
        ' The tab control receives the key, which is zero or less for an unsaved record.
        Me.CtlTabExt1.TabPara(0) = Me.m_lKeyID

        '权限校验
        PrvCheck()
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' Editing reloads the stored record first, so any properties not mapped to the form keep
        ' their database values when the form values are applied on top.
        If (Me.m_lKeyID > 0) Then
            If (Me.oWMSTsImpStkMain.LoadFromDB(Me.m_lKeyID)) Then

                '从页面到对象
                Call SaveToObj()

                If (Me.oWMSTsImpStkMain.SaveToDB) Then
                    '设置对象状态
                    Me.ViewState.Item("VS_ObjStatus") = SysObjStatusConstants.SysObj_Modify
                Else
                    Me.m_strErrorMsg = "objStatus=" & CStr(Me.oWMSTsImpStkMain.ObjStatus) & _
                        "Save Data Error!" & Me.oWMSTsImpStkMain.ErrorMessage
                End If
            Else
                Me.m_strErrorMsg = "Save Data But Load Error!" & Me.oWMSTsImpStkMain.ErrorMessage & _
                    "Key=" & Me.m_lKeyID
            End If
            ' Stops here so the edit path never falls through to the create path below.
            Return
        End If

        '从页面到对象
        Call SaveToObj()

        If (Me.oWMSTsImpStkMain.SaveToDB) Then
            ' After creating a record, the page is reinitialised with the newly assigned
            ' ImpStkMainID.
            Call Me.PageAfterSaveInit(Me.oWMSTsImpStkMain.ImpStkMainID, "", 0)
        Else
            Me.m_strErrorMsg = "Save Data Error!" & Me.oWMSTsImpStkMain.ErrorMessage
        End If
    End Sub


    Private Sub ShowFrObj()
        Me.ctImpMainType.Value = oWMSTsImpStkMain.ImpMainType
        Me.txtImpMainNote.Value = oWMSTsImpStkMain.ImpMainNote
        Me.dtMakingDate.Value = oWMSTsImpStkMain.MakingDate
        Me.mtMakingPersonNo.Value = oWMSTsImpStkMain.MakingPersonNo
        Me.mtWareHouseNo.Value = oWMSTsImpStkMain.WareHouseNo
        Me.mtCustomerNo.Value = oWMSTsImpStkMain.CustomerNo
        Me.mtDepartmentNo.Value = oWMSTsImpStkMain.DepartmentNo
        Me.ctConfirmFlag.Value = oWMSTsImpStkMain.ConfirmFlag
        Me.dtConfirmDate.Value = oWMSTsImpStkMain.ConfirmDate
        Me.mtConfirmPersonNo.Value = oWMSTsImpStkMain.ConfirmPersonNo
        Me.ctImpMainStatus.Value = oWMSTsImpStkMain.ImpMainStatus
        Me.txtImpStkMainFlowNo.Value = oWMSTsImpStkMain.ImpStkMainFlowNo
        Me.txtImpStkMainCode.Value = oWMSTsImpStkMain.ImpStkMainCode
        Me.ctConfirmFlag.Value = oWMSTsImpStkMain.ConfirmFlag
    End Sub

    Private Sub SaveToObj()
        oWMSTsImpStkMain.ImpMainType = Me.ctImpMainType.Value
        oWMSTsImpStkMain.ImpMainNote = Me.txtImpMainNote.Value
        oWMSTsImpStkMain.MakingDate = Me.dtMakingDate.Value
        oWMSTsImpStkMain.MakingPersonNo = Me.mtMakingPersonNo.Value
        oWMSTsImpStkMain.WareHouseNo = Me.mtWareHouseNo.Value
        oWMSTsImpStkMain.CustomerNo = Me.mtCustomerNo.Value
        oWMSTsImpStkMain.DepartmentNo = Me.mtDepartmentNo.Value
        oWMSTsImpStkMain.ConfirmFlag = Me.ctConfirmFlag.Value
        oWMSTsImpStkMain.ConfirmDate = Me.dtConfirmDate.Value
        oWMSTsImpStkMain.ConfirmPersonNo = Me.mtConfirmPersonNo.Value
        oWMSTsImpStkMain.ImpMainStatus = Me.ctImpMainStatus.Value
        oWMSTsImpStkMain.ImpStkMainFlowNo = Me.txtImpStkMainFlowNo.Value
        oWMSTsImpStkMain.ImpStkMainCode = Me.txtImpStkMainCode.Value
        oWMSTsImpStkMain.ConfirmFlag = Me.ctConfirmFlag.Value
    End Sub

    ''' <summary>
    ''' Passes the loaded object to the permission check, so the check can take the record's state
    ''' into account.
    ''' </summary>
    Private Sub PrvCheck()
        '权限校验
        Call Me.PageChkPrvObject(0, Me.oWMSTsImpStkMain)
        Call Me.PageChkPrvForm(0)
    End Sub


End Class
