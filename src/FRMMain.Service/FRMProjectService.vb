Namespace Global.FRMMain.Service
    ''' <summary>What is done to a freight quotation project as a whole.</summary>
    Public Class FRMProjectService
        Private m_objService As AWSysBase.SysServer
        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>Publishes a project that is not yet published (status 0 to 1), so its routes can be quoted;
        ''' a project without routes is not published.</summary>
        Public Function PublishProject(ByVal lProjectID As Integer) As Boolean
            Dim oProject As New AWSvcMain.FRMProject
            oProject.SetService(m_objService)
            If Not oProject.LoadFromDB(lProjectID) Then
                ErrorMessage = "项目不存在！" & oProject.ErrorMessage
                Return False
            End If
            If oProject.ProjectStatus <> 0 Then
                ErrorMessage = "此项目已发布！"
                Return False
            End If
            If CLng(m_objService.SB_MyVal(m_objService.DB_CmdTable("Select Count(*) From FRMRoute Where ProjectID=?", lProjectID).Rows(0)(0))) = 0 Then
                ErrorMessage = "项目没有线路，不能发布！"
                Return False
            End If
            oProject.ProjectStatus = 1
            If Not oProject.SaveToDB() Then
                ErrorMessage = oProject.ErrorMessage
                Return False
            End If
            Return True
        End Function
    End Class
End Namespace
