' Sends an invoice back with a note. Saving checks that 退回 was chosen before it calls RefuseInvo,
' and reports the outcome through lOK and m_strErrorMsg.
Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoiceFefuse
    Inherits AWWebSvrCtl.SysPageBase

#Region " 声明  "

    '判定是否加载成功
    Public lOK As Int32 = -1
    Public oInvo As New SvcInvoice
#End Region

#Region " 背景事件 "


    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then

        End If
    End Sub

    ''' <summary>Sends the invoice (MainKey) back with the reason given, when 退回 is chosen.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        ' The service is attached on each click, because Page_Load does no setup.
        oInvo.SetService(G_objService)
        ' Any value other than 1 stops here with lOK 0, and RefuseInvo is not called.
        If ctRefFlag.Value <> 1 Then
            m_strErrorMsg = "请选择退回！"
            lOK = 0
        ElseIf oInvo.RefuseInvo(m_lKeyID, txtRefNote.Value) Then
            m_strErrorMsg = "发票已退回！"
            lOK = 1
        Else
            m_strErrorMsg = oInvo.ErrorMessage
            lOK = 0
        End If
    End Sub
#End Region

End Class
