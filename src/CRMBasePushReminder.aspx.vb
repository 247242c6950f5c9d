' A page that emails a notice that a customer record, identified by CRMBaseNo, has been set up. On
' first load it loads the customer and, unless ObjectType is 2, presets the recipient to the
' employee "MARKETING" and that employee's stored email if such an employee exists. Save checks
' the customer number and mailbox, reloads the customer, and sends a mail naming it. Every
' outcome, success included, is reported through m_strErrorMsg.
Imports AWCRMBase
Imports AWSysBase.SysConst

Public Class CRMBasePushReminder
    Inherits AWWebSvrCtl.SysPageBase
    Private strCRMBaseNo As String = ""
    Private oCRMBaseBusiness As AWCRMBase.CRMBaseBusiness = New AWCRMBase.CRMBaseBusiness()
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        mtMakingPersonNo.SelPara = "MakingPersonNo"
        oCRMBaseBusiness.SetService(G_objService)
        Me.strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
        Dim strSQL As String = ""
        Dim dtData As DataTable = Nothing
        If Me.IsPostBack = False Then
            If oCRMBaseBusiness.LoadFromDB(Me.strCRMBaseNo) = True Then
                If oCRMBaseBusiness.ObjectType = 2 Then
                    Return
                End If
                strSQL = "Select EMail from MTEmployee where EmployeeNo='MARKETING'"
                dtData = G_objService.DB_ExecSelectSQLTable(strSQL, False)
                ' If no such employee row exists, both fields stay empty for the user to fill in.
                If dtData.Rows.Count > 0 Then
                    mtMakingPersonNo.Value = "MARKETING"
                    txtMailbox.Value = G_objService.SB_MyTrim(dtData.Rows(0)("EMail"))
                End If

            End If
        End If

    End Sub
    Private Sub BtnSave_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Try
            ' The handler sets the service and reads the customer number again itself, so its
            ' checks do not depend on what Page_Load stored.
            oCRMBaseBusiness.SetService(G_objService)
            strCRMBaseNo = G_objService.SB_MyTrim(Request("CRMBaseNo"))
            If strCRMBaseNo.Length <= 0 Then
                m_strErrorMsg = "客户异常，请检查是否存在客户信息！"
                Exit Sub
            End If
            ' The mailbox comes from the form as submitted, so a preset address may have been
            ' edited or cleared.
            If txtMailbox.Value.Length <= 0 Then
                m_strErrorMsg = "该推送用户未设置邮箱，请重新检查数据。"
                Exit Sub
            End If
            If oCRMBaseBusiness.LoadFromDB(strCRMBaseNo) = False Then
                m_strErrorMsg = "校验客户错误，请检查是否存在客户信息！" + oCRMBaseBusiness.ErrorMessage
                Exit Sub
            End If

            ' The mail password comes from application settings. The body is the customer's
            ' trimmed Chinese name followed by a fixed prompt.
            oCRMBaseBusiness.sendMail("smtp.263.net", "service@mailer.example", System.Configuration.ConfigurationManager.AppSettings("SmtpPassword"), "", "service@mailer.example", Me.txtMailbox.Value, "【示例】客户确认事项", G_objService.SB_MyTrim(oCRMBaseBusiness.CRMBaseNameC) & "已在CRM系统建立，请及时进入CRM系统进行后续流程", "", False)
            m_strErrorMsg = "推送邮件成功！！"
        Catch ex As Exception
            m_strErrorMsg = "推送邮件异常，" & ex.Message
        End Try


    End Sub
End Class
