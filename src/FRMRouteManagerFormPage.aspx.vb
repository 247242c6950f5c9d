' Lets a user edit the departure and destination of one route that belongs to a project. Page_Load
' reads the route key (MainKey) and ProjectID from the request and checks that the project loads
' and has status zero. On the first request it also fills the two text boxes from the stored
' route. A save click re-reads both keys, repeats the project check and stamps the route with the
' project ID and the project's end date. It then copies the boxes into the route and writes it,
' branching on whether a route key was given.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports AWSvcIntf.FuncService


Imports AWSvcIntf
Imports AWCommon
Imports AWSvcMain
Imports AWSvcMain.FuncService


Public Class FRMRouteManagerFormPage
    Inherits AWWebSvrCtl.SysPageBase

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtDeparture As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtDestination As AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents BtnSave1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnNew1 As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnBack As AWWebSvrCtl.CustomControls.CtlButton
    Protected WithEvents BtnSave As HtmlControls.HtmlInputButton
    Protected WithEvents BtnNew As HtmlControls.HtmlInputButton

    ''' <summary>
    ''' The single route object the page loads, fills and saves; Page_Load gives it the service
    ''' before any LoadFromDB call.
    ''' </summary>
    Public oFRMRoute As New AWSvcMain.FRMRoute
    Public oFRMProject As New AWSvcMain.FRMProject

    ''' <summary>
    ''' Raw trimmed request values; an empty route key means a new route is being created.
    ''' </summary>
    Private lRouteID As String = String.Empty
    Private lProjectID As String = String.Empty

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oFRMRoute.SetService(G_objService)
        lRouteID = G_objService.SB_MyTrim(Request.Item("MainKey"))
        lProjectID = G_objService.SB_MyTrim(Request.Item("ProjectID"))

        ' An empty, non-numeric, zero or negative ProjectID sets the message and stops the load.
        If CInt(G_objService.SB_MyVal(lProjectID)) <= 0 Then
            m_strErrorMsg = "数据无效，加载失败！"
            Exit Sub
        End If

        oFRMProject.SetService(G_objService)

        ' A nonzero status only sets the message; the load goes on, so the stored values are still
        ' shown.
        If oFRMProject.LoadFromDB(lProjectID) Then
            If oFRMProject.ProjectStatus <> 0 Then
                m_strErrorMsg = "此项目已发布，无法继续操作！"
            End If
        Else
            m_strErrorMsg = "加载数据失败！"
        End If

        ' Boxes are filled only on the first request; on postback they keep the posted text, which
        ' SaveToObj then reads.
        If Page.IsPostBack = False Then
            If lRouteID.Length > 0 Then
                If oFRMRoute.LoadFromDB(lRouteID) = True Then
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oFRMRoute.ErrorMessage
                    Response.Write(oFRMRoute.ErrorMessage)
                End If
            Else
                ShowFrObj()
            End If
        Else
        End If
        m_lInputChkIdx = 100000004
        BtnSave.Value = G_objService.DB_GetFieldCaption(7004008) '保存
        BtnSave.Attributes("title") = G_objService.DB_GetFieldCaption(7004009) '保存

    End Sub




    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub

    Private Function DoSave() As Boolean

        lRouteID = G_objService.SB_MyTrim(Request.Item("MainKey"))
        lProjectID = G_objService.SB_MyTrim(Request.Item("ProjectID"))
        oFRMProject.SetService(G_objService)
        ' The project is checked again on every save, so a project published after the page opened
        ' is still refused.
        If oFRMProject.LoadFromDB(CInt(G_objService.SB_MyVal(lProjectID))) Then
            If oFRMProject.ProjectStatus <> 0 Then
                m_strErrorMsg = "此项目已发布，无法继续操作！"
                Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
                Return False
            End If
            oFRMRoute.ProjectID = Convert.ToInt32(lProjectID)
            oFRMRoute.ExpirationTime = oFRMProject.EndDate
        Else
            m_strErrorMsg = "加载数据失败！"
            Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            Return False
        End If
        ' For an existing route the stored record is reloaded first, and only departure and
        ' destination are then overwritten from the form.
        If lRouteID.Length > 0 Then
            If oFRMRoute.LoadFromDB(lRouteID) = True Then

                SaveToObj()

                If oFRMRoute.SaveToDB = True Then
                Else
                    m_strErrorMsg = "Save Data Error!" + oFRMRoute.ErrorMessage
                    Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
                End If
            Else
                m_strErrorMsg = "Save Data But Load Error!" + oFRMRoute.ErrorMessage & "Key=" & Convert.ToString(lRouteID)
                Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            End If
        Else
            ' A new route is saved without loading, carrying the ProjectID and ExpirationTime set
            ' above plus the form text.
            SaveToObj()
            If oFRMRoute.SaveToDB = True Then
                Response.Write("<script >alert('保存成功！');</script>")
                ' The new RouteID and a query suffix such as "&ProjectID=12" (for ProjectID 12)
                ' are handed on.
                PageAfterSaveInit(oFRMRoute.RouteID, String.Format("&ProjectID={0}", lProjectID), 1)
            Else
                m_strErrorMsg = "Save Data Error!" + oFRMRoute.ErrorMessage
                Response.Write("<script >alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "');</script>")
            End If
        End If
    End Function

    ''' <summary>
    ''' ShowFrObj and SaveToObj are mirror mappings; a field added to the form must be added to
    ''' both.
    ''' </summary>
    Private Sub ShowFrObj()
        txtDeparture.Value = oFRMRoute.Departure
        txtDestination.Value = oFRMRoute.Destination
    End Sub

    Private Sub SaveToObj()
        oFRMRoute.Departure = txtDeparture.Value
        oFRMRoute.Destination = txtDestination.Value
    End Sub
End Class
