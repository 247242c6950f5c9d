Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoFirstSH
    Inherits AWWebSvrCtl.SysPageBase

#Region "  声明  "

    '判定是否加载成功
    Public lOK As Int32 = -1
    Public oInvo As New SvcInvoice


#End Region

    Public Sub New()
        ' Load is wired by hand; adding Handles Me.Load too would run Page_Load twice.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>Opened on an invoice (MainKey): shows its first review and whether it was sent back.</summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oInvo.SetService(G_objService)
        If Not Page.IsPostBack Then
            If oInvo.LoadFromDB(m_lKeyID) Then
                ctFirstSHFlag.Value = oInvo.FirstSHFlag
                ctRefFlag.Value = oInvo.RefFlag
                txtRefNote.Value = oInvo.RefNote
            Else
                m_strErrorMsg = "发票不存在！"
                lOK = 0
                PageLockForm()
            End If
        End If
    End Sub

    ''' <summary>The first review: the invoice passes (or not), or it is sent back with the reason.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        lOK = If(oInvo.ReviewInvo(m_lKeyID, 1, ctFirstSHFlag.Value, ctRefFlag.Value, txtRefNote.Value), 1, 0)
        m_strErrorMsg = If(lOK = 1, "保存成功！", oInvo.ErrorMessage)
    End Sub
End Class
