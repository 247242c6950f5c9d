Namespace Global.Fennoza.AWConManage
    ''' <summary>
    ''' A container of the yard's pool (table ConMTContainer, key ContainerCode): its type, whether it
    ''' is free (StatusType 0) or given to an order (1), and its management record (ConManageID, ConMContainer).
    ''' </summary>
    Public Class ConMTContainer
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMTContainer", "ContainerCode")
        End Sub

        Public Property ContainerCode As String
        Public Property ContainerTypeNo As String
        Public Property StatusType As Integer
        Public Property ConManageID As Integer

        Public Overloads Function LoadFromDB(ByVal strContainerCode As String) As Boolean
            Return LoadFromDBKey(strContainerCode & "")
        End Function
    End Class
End Namespace
