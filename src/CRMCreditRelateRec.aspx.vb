Imports AWSysBase.SysConst
Imports AWCRMBase
''' <summary>
''' Code-behind for a page that links a customer base number to a credit record, either by editing
''' an existing link or by creating a new linked copy of a source credit record.
''' </summary>
Public Class CRMCreditRelateRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Credit record shared by the load and save handlers; it is bound to the service on each
    ''' request before any database call.
    ''' </summary>
    Dim oCRMCredit As New CRMCreditTB
    ''' <summary>
    ''' Main key from the request; a value above zero means an existing record is edited, otherwise
    ''' a new linked record is created.
    ''' </summary>
    Public lTaskID As Integer = -1
    Public lCRMCreditID As Integer = -1

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oCRMCredit.SetService(G_objService)
        ' Both keys are read on every request, postbacks included, so the save handler sees the
        ' same values the page was opened with.
        lTaskID = G_objService.SB_MyVal(Request("MainKey"))
        lCRMCreditID = G_objService.SB_MyVal(Request("CRMCreditID"))
        If IsPostBack = False Then
            If lTaskID > 0 Then
                If oCRMCredit.LoadFromDB(lTaskID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMCredit.ErrorMessage
                    Response.Write(oCRMCredit.ErrorMessage)
                End If
            Else
                ' With no main key, the form shows the base number of the freshly constructed,
                ' unloaded record.
                ShowFrObj()
            End If
        Else

        End If
        m_lInputChkIdx = 7007
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)
    End Sub

    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        '保存数据
        If lTaskID > 0 Then
            ' The record is reloaded before saving so that only the base number entered on the
            ' form changes; all other fields keep their stored values.
            If oCRMCredit.LoadFromDB(lTaskID) = True Then
                ' The duplicate check excludes the record being edited. For example, editing
                ' TaskID 5 is rejected only if another undeleted row has the same base number.
                Dim Sql As String = "select * from CRMCreditTB where DeleteFlag=0 and TaskID <>" & lTaskID & " and  CRMBaseNo='" & Replace(mtCRMBaseNo.Value, "'", "''") & "'"
                Dim Dt As DataTable = G_objService.DB_ExecSelectSQLTable(Sql, False)
                If Dt IsNot Nothing Then
                    If Dt.Rows.Count > 0 Then
                        Response.Write("<script >alert('该客户授信已存在,不可重复保存！');</script>")
                        Exit Sub
                    End If
                End If
                SaveToObj()
                If oCRMCredit.SaveToDB() = True Then
                    ViewState("VS_ObjStatus") = SysObjStatusConstants.SB_OBJ_MODIFIED
                Else
                    m_strErrorMsg = "Save Data Error!" & oCRMCredit.ErrorMessage
                    Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMCredit.ErrorMessage & "Key=" & lTaskID
                Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
            End If
        Else
            ' In create mode, any undeleted row with this base number blocks the save.
            Dim Sql As String = "select * from CRMCreditTB where DeleteFlag=0 and CRMBaseNo='" & Replace(mtCRMBaseNo.Value, "'", "''") & "'"
            Dim Dt As DataTable = G_objService.DB_ExecSelectSQLTable(Sql, False)
            If Dt IsNot Nothing Then
                If Dt.Rows.Count > 0 Then
                    Response.Write("<script >alert('该客户授信已存在，不可以重复保存！');</script>")
                    Exit Sub
                End If
            End If
            ' The source credit named by CRMCreditID supplies the number, limit, deadline and
            ' customer-type flag. A new valid record carries these values, records the source's ID
            ' in AssociateID, starts unlocked, and is stamped with the current user and time.
            If oCRMCredit.LoadFromDB(lCRMCreditID) = True Then
                Dim DtOpenTotalV As New CRMCreditTB
                DtOpenTotalV.SetService(G_objService)
                DtOpenTotalV.CRMCreditNo = oCRMCredit.CRMCreditNo
                DtOpenTotalV.CRMBaseNo = mtCRMBaseNo.Value
                DtOpenTotalV.CreditLimit = oCRMCredit.CreditLimit
                DtOpenTotalV.CreditDeadline = oCRMCredit.CreditDeadline
                DtOpenTotalV.ValidFlag = 1
                DtOpenTotalV.AssociateFlag = 1
                DtOpenTotalV.AssociateID = lCRMCreditID
                DtOpenTotalV.MakingPersonNo = G_objService.LG_GetParaStr(101)
                DtOpenTotalV.Makingdate = Now
                DtOpenTotalV.LastPersonNo = G_objService.LG_GetParaStr(101)
                DtOpenTotalV.LastDate = Now
                DtOpenTotalV.DeleteFlag = 0
                DtOpenTotalV.CRMBaseCSFlag = oCRMCredit.CRMBaseCSFlag
                DtOpenTotalV.LockFlag = 0
                DtOpenTotalV.LockDate = "1900-01-01"
                DtOpenTotalV.LockPersonNo = ""
                DtOpenTotalV.Remark = ""
                If DtOpenTotalV.SaveToDB() Then
                    ' After a successful save, the page is re-initialised with the key of the
                    ' newly created record.
                    PageAfterSaveInit(DtOpenTotalV.TaskID, "", 0)
                Else
                    m_strErrorMsg = "Save Data Error!" & DtOpenTotalV.ErrorMessage
                    Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")

                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oCRMCredit.ErrorMessage & "Key=" & lCRMCreditID
                Response.Write("<script >alert('" & m_strErrorMsg & "');</script>")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the base number moves between the record and the form, in this method and in SaveToObj.
    ''' </summary>
    Private Sub ShowFrObj()
        mtCRMBaseNo.Value = oCRMCredit.CRMBaseNo
    End Sub

    Private Sub SaveToObj()
        oCRMCredit.CRMBaseNo = mtCRMBaseNo.Value
    End Sub

    ''' <summary>
    ''' Data-level permission on the loaded record is checked before form-level permission.
    ''' </summary>
    Private Sub PrvCheck()
        '检查具体至某一数据的权限
        PageChkPrvObject(SecrityPartConstants.SB_SCT_DATAOK, oCRMCredit)
        '检查至到界面的权限
        PageChkPrvForm(0)
    End Sub
End Class
