Namespace Global.Fennoza.AWConManage
    ''' <summary>
    ''' The management record of a container taken from the yard (table ConMContainer, key ConMConID):
    ''' its code and type, who made it, its current status (ConStatusID) and operation (ConOperateID).
    ''' </summary>
    Public Class ConMContainer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMContainer", "ConMConID")
        End Sub

        Public Property ConMConID As Integer
        Public Property ContainerCode As String
        Public Property ContainerTypeNo As String
        Public Property DepartmentNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property ConStatusID As Integer
        Public Property ConOperateID As Integer
    End Class
End Namespace
