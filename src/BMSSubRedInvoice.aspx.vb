' Sets the SubRed fields of the invoice keyed by m_lKeyID from the form and saves it. On first
' display, Page_Load checks that the invoice loads. The save handler reloads it, copies the form
' values, sets SubRedFlag to 1 and writes it back.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Tatium.AWFinMain
Imports Newtonsoft.Json

Public Class BMSSubRedInvoice
    Inherits AWWebSvrCtl.SysPageBase


    Dim oInvo As New Tatium.AWFinMain.SvcInvoice


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oInvo.SetService(G_objService)
        If Page.IsPostBack = False Then
            If oInvo.LoadFromDB(m_lKeyID) = False Then
                m_strErrorMsg = "发票数据加载失败！"
                Exit Sub
            End If
        End If
        ' This runs on postbacks too, and Load precedes the click handler, so the saved person and
        ' date are these values rather than whatever was posted.
        mtSubRedPersonNo.Value = G_objService.LG_GetParaStr(101)
        dtSubRedDate.Value = Now()


    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick

        ' A zero key stops before any load.
        If m_lKeyID = 0 Then
            m_strErrorMsg = "发票ID获取失败！"
            Exit Sub
        End If

        If Not oInvo.LoadFromDB(m_lKeyID) Then
            m_strErrorMsg = "发票数据加载失败！"
            Exit Sub
        End If

        oInvo.SubRedDate = dtSubRedDate.Value
        oInvo.SubRedPersonNo = mtSubRedPersonNo.Value
        oInvo.SubRedNote = txtSubRedNote.Value
        oInvo.SubRedType = ctSubRedType.Value
        oInvo.SubRedFlag = 1
        ' Copies the current account code into OldAccountCode before the save.
        oInvo.OldAccountCode = oInvo.AccountCode
        oInvo.OldAccountCodeName = oInvo.OldAccountCodeName

        If oInvo.SaveToDB() = False Then
            m_strErrorMsg = "数据保存失败！" + oInvo.ErrorMessage

            Exit Sub
        End If

        m_strErrorMsg = "保存成功！"



    End Sub

End Class
