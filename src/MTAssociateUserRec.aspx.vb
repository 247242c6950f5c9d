Imports AWWebSvrCtl
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Tatium.AWWMSMain
Imports System.Web.UI.HtmlControls
Imports System.Data.OleDb

Public Class MTAssociateUserRec
    Inherits AWWebSvrCtl.SysPageBase

    Dim lAssociateUserID As Integer = 0
    ''' <summary>
    ''' One record object serves both the initial load and the save on postback, and Page_Load
    ''' always calls SetService on it first; in ASP.NET, Page_Load runs before the button's
    ''' ServerClick handler on every request.
    ''' </summary>
    Dim oMTAssociateUser As New MTAssociateUser

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        oMTAssociateUser.SetService(G_objService)
        lAssociateUserID = G_objService.SB_MyVal(Request("MainKey"))

        If Not IsPostBack Then
            ' The fields are filled only on the first GET and only for a positive key, so on
            ' postback the values the user edited are kept and not overwritten from the database.
            If lAssociateUserID > 0 Then
                If oMTAssociateUser.LoadFromDB(lAssociateUserID) = False Then
                    m_strErrorMsg = "数据加载失败!" & oMTAssociateUser.ErrorMessage
                    Exit Sub
                Else
                    Me.mtEmployeeNo.Value = oMTAssociateUser.EmployeeNo
                    Me.mtWXPublicOpenID.Value = oMTAssociateUser.WXPublicOpenID
                    Me.mtWXProgramOpenID.Value = oMTAssociateUser.WXProgramOpenID
                End If
            End If
        End If
    End Sub

    Private Sub BtnSend_ServerClick(sender As Object, e As EventArgs) Handles BtnSend.ServerClick
        ' A positive MainKey means the record is updated; zero or a non-numeric key falls to the
        ' insert branch below.
        lAssociateUserID = G_objService.SB_MyVal(Request("MainKey"))

        ' ObjectNo from the request is used only when a new record is created.
        Dim strObjectNo = G_objService.SB_MyTrim(Request("ObjectNo"))
        If (lAssociateUserID > 0) Then
            ' The existing row is reloaded before the three edited fields are copied in, so its
            ' other columns are saved back with their stored values.
            If oMTAssociateUser.LoadFromDB(lAssociateUserID) = False Then
                m_strErrorMsg = "数据加载失败!" & oMTAssociateUser.ErrorMessage
                Exit Sub
            Else
                oMTAssociateUser.EmployeeNo = Me.mtEmployeeNo.Value
                oMTAssociateUser.WXPublicOpenID = Me.mtWXPublicOpenID.Value
                oMTAssociateUser.WXProgramOpenID = Me.mtWXProgramOpenID.Value
                oMTAssociateUser.LastDate = Now()
                ' The modifying user is stamped with the parameter string read at index 101; the
                ' insert branch stamps the creator the same way.
                oMTAssociateUser.LastPersonNo = G_objService.LG_GetParaStr(101)

                If oMTAssociateUser.SaveToDB = False Then
                    m_strErrorMsg = "数据保存失败!" & oMTAssociateUser.ErrorMessage
                Else
                    m_strErrorMsg = "保存成功！"
                End If
            End If
        Else
            ' ClearData(False) resets the object before a new record is filled, so no values from
            ' an earlier load leak into the insert.
            oMTAssociateUser.ClearData(False)
            oMTAssociateUser.EmployeeNo = Me.mtEmployeeNo.Value
            oMTAssociateUser.WXPublicOpenID = Me.mtWXPublicOpenID.Value
            oMTAssociateUser.WXProgramOpenID = Me.mtWXProgramOpenID.Value
            oMTAssociateUser.MakingDate = Now()
            oMTAssociateUser.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oMTAssociateUser.ObectNo = strObjectNo

            If oMTAssociateUser.SaveToDB = False Then
                m_strErrorMsg = "数据保存失败!" & oMTAssociateUser.ErrorMessage
            Else
                m_strErrorMsg = "保存成功！"
            End If
        End If
    End Sub

End Class
