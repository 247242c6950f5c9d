' Writes a review note with ReviewFlag 2 onto the CRMBaseBusiness record keyed by the MainKey
' request value, then mails the record's creator. Page_Load reads and trims MainKey on every
' request, so the postback save still has the key. On first display it shows the stored
' Reviewnote, or it closes the parent dialog with an alert when the key is empty or ReviewFlag is
' already 2. BtnSave leads to DoSave, which reloads, updates and saves the record and only then
' calls MakeSenMail. All results reach the user as script written with Response.Write.
Imports AWSysBase
Imports AWWebSvrCtl
Imports System.Text.RegularExpressions
Public Class ReviewNoRec
    Inherits SysPageBase

    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtReviewnote As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Dim oCRMBase As New AWCRMBase.CRMBaseBusiness
    ''' <summary>
    ''' Stays 0 on the success path, which exits early; it becomes 1 only when DoSave falls through
    ''' after an empty key, a failed load or a failed save.
    ''' </summary>
    Public lok As Integer = 0
    Public strMyTitle As String = ""
    Dim strCRMBaseNo As String = ""
    Public ErrorMessage As String = ""

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        oCRMBase.SetService(G_objService)

        strCRMBaseNo = G_objService.SB_MyTrim(Request("MainKey"))
        strMyTitle = "拒绝审核"
        If Not Page.IsPostBack Then
            If strCRMBaseNo.Length > 0 Then
                If oCRMBase.LoadFromDB(strCRMBaseNo) = True Then
                    txtReviewnote.Value = oCRMBase.Reviewnote
                    If oCRMBase.ReviewFlag = 2 Then
                        Response.Write("<script >alert('该客户已经拒绝，无需再次进行该操作！');parent.G_DialogClose();</script>")
                        Exit Sub
                    End If
                Else
                    m_strErrorMsg = "Load Data Error!" & oCRMBase.ErrorMessage
                    Response.Write(oCRMBase.ErrorMessage)

                End If
            Else
                Response.Write("<script >alert('请选择有效的客户！');parent.G_DialogClose();</script>")
                Exit Sub
            End If
        Else

        End If

        ' Both early exits above return before this point, so an invalid first request never sets
        ' the button caption or tooltip.
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008)
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009)


    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    Private Sub DoSave()
        ' An empty note stops the save before any load, and this alert does not call
        ' G_DialogClose, so the dialog stays open.
        If txtReviewnote.Value = "" Then
            Response.Write("<script >alert('请输入拒绝原因！');</script>")
            Exit Sub
        End If
        ' A fresh object, separate from oCRMBase, is loaded here so the save starts from the
        ' stored record and only the note, flag, date and reviewer change.
        Dim oMyCRMBase As New AWCRMBase.CRMBaseBusiness
        oMyCRMBase.SetService(G_objService)
        If strCRMBaseNo.Length > 0 Then
            If oMyCRMBase.LoadFromDB(strCRMBaseNo) Then
                oMyCRMBase.Reviewnote = txtReviewnote.Value
                oMyCRMBase.ReviewFlag = 2
                oMyCRMBase.ReviewDate = Now
                oMyCRMBase.ReviewPersonNo = G_objService.LG_GetParaStr(101)
                ' Mail is attempted only after a successful save, and both mail outcomes close the
                ' dialog.
                If oMyCRMBase.SaveToDB = True Then
                    If MakeSenMail(oMyCRMBase) = False Then
                        Response.Write("<script >alert('保存成功，邮件发送失败！请检查用户邮箱信息！');parent.G_DialogClose();</script>")
                    Else
                        Response.Write("<script >alert('保存成功');parent.G_DialogClose();</script>")
                    End If

                    Exit Sub
                Else
                    ' A failed save or load only fills m_strErrorMsg and leaves the dialog open.
                    m_strErrorMsg = "objStatus=" & Convert.ToString(oMyCRMBase.ObjStatus) & "Save Data Error!" & oMyCRMBase.ErrorMessage
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" & oMyCRMBase.ErrorMessage & "Key=" & strCRMBaseNo
            End If
        Else

        End If
        lok = 1
    End Sub

    Private Function MakeSenMail(oMyCRMBase As AWCRMBase.CRMBaseBusiness) As Boolean
        Dim MailReceiver As String = ""
        Dim SQLReceiver As String = ""
        Dim dtReceiver As DataTable = Nothing

        ' Single quotes in MakingPersonNo are doubled so the value stays one SQL string literal,
        ' and only the first returned row's EMail is used.
        SQLReceiver = "Select EMail from MTEmployee where EmployeeNo='" & Replace(oMyCRMBase.MakingPersonNo, "'", "''") & "'"
        dtReceiver = G_objService.DB_ExecSelectSQLTable(SQLReceiver, False)
        If dtReceiver.Rows.Count > 0 Then
            MailReceiver = G_objService.SB_MyTrim(dtReceiver.Rows(0)("EMail"))
        End If
        ' If the creator has no row or a blank address, the lookup falls back to the employee
        ' numbered MARKETING.
        If MailReceiver.Length <= 0 Then
            SQLReceiver = "Select EMail from MTEmployee where EmployeeNo='MARKETING'"
            dtReceiver = G_objService.DB_ExecSelectSQLTable(SQLReceiver, False)
            If dtReceiver.Rows.Count > 0 Then
                MailReceiver = G_objService.SB_MyTrim(dtReceiver.Rows(0)("EMail"))
            End If
        End If

        Dim bBL As Boolean = False
        Try
            ' A string that makes the pattern throw ArgumentException is treated as having no
            ' valid address.
            bBL = Regex.IsMatch(G_objService.SB_MyTrim(MailReceiver), "\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
        Catch ex As System.ArgumentException
            bBL = False
        End Try

        If bBL = True Then
            ' The SMTP password is read from the SmtpPassword app setting, and the body joins the
            ' trimmed CRMBaseNameC with the note typed on this page.
            oMyCRMBase.sendMail("smtp.263.net", "service@mailhost.example", System.Configuration.ConfigurationManager.AppSettings("SmtpPassword"), "", "service@mailhost.example", MailReceiver, "【示例】客户拒绝审核", G_objService.SB_MyTrim(oMyCRMBase.CRMBaseNameC) & "已在CRM系统建立，现因为" & txtReviewnote.Value & "原因拒绝审核，请及时登录CRM系统进行修改", "", False)
        End If

        ' True means an address matched the pattern and sendMail was called. The result of
        ' sendMail itself is not checked.
        Return bBL
    End Function
End Class
