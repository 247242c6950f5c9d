''' <summary>
''' The start page: signs in through SysServer.LG_Login and goes on to ReturnUrl or Board.aspx; a failed login stays here with its reason (m_strErrorMsg).
''' The inputs post as txtUser and txtPassword. btnLogin is a server HtmlInputButton of type submit:
''' a browser's click posts btnLogin, and a post with __EVENTTARGET=btnLogin clicks it as well.
''' </summary>
Public Class Login
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtUser As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtPassword As System.Web.UI.HtmlControls.HtmlInputPassword
    Protected WithEvents btnLogin As System.Web.UI.HtmlControls.HtmlInputButton

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        m_bCheckLogin = False
    End Sub

    Private Sub btnLogin_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.ServerClick
        Dim strUID As String = G_objService.SB_MyTrim(txtUser.Value)
        If strUID.Length = 0 Then
            m_strErrorMsg = "用户名不能为空!"
            Return
        End If
        If Not G_objService.LG_Login(strUID, txtPassword.Value & "", 0, Me, "") Then
            Dim oEmp As DataTable = G_objService.DB_CmdTable("Select ValidFlag From MTEmployee Where EmployeeNo=?", strUID)
            If oEmp.Rows.Count = 0 Then
                m_strErrorMsg = "用户名错误!"
            ElseIf G_objService.SB_MyVal(oEmp.Rows(0)(0)) <> 1 Then
                m_strErrorMsg = "该用户已停用!"
            Else
                m_strErrorMsg = "密码错误!"
            End If
            Return
        End If
        Dim strReturn As String = Request.QueryString("ReturnUrl") & ""
        If strReturn.Length = 0 Then strReturn = "Board.aspx"
        Response.Redirect(strReturn, False)
        Context.ApplicationInstance.CompleteRequest()
    End Sub
End Class
