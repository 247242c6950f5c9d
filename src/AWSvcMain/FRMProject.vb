Namespace Global.AWSvcMain
    ''' <summary>A freight quotation project (table FRMProject, key ProjectID): its routes are quoted by carriers once it is published (ProjectStatus 1).</summary>
    Public Class FRMProject
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>Flow-number rule (SysFlowNo) of project numbers.</summary>
        Public Const FlowNoIndex As Integer = 17001

        Public Sub New()
            MyBase.New("FRMProject", "ProjectID")
        End Sub

        Public Property ProjectID As Integer
        Public Property ProjectNo As String
        Public Property ProjectTitle As String
        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property ProjectStatus As Integer
        Public Property ProjectRemark As String
        Public Property MakePerson As String
        Public Property MakeDate As Date
        Public Property QuoteExpirationTime As Date

        ''' <summary>The project's number: the one it holds, else a new one from its flow-number rule.</summary>
        Public Function GetFlowNo() As String
            If Len(Trim(ProjectNo & "")) > 0 Then Return ProjectNo
            Return m_objService.FL_GenerateFlowNo(FlowNoIndex)
        End Function
    End Class
End Namespace
