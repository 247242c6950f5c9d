Namespace Global.Fennoza.AWConManage
    ''' <summary>A yard operation on a managed container (table ConMOP, key ConOPID; ConOpType 2 out for export, 1 in from import).</summary>
    Public Class ConMOP
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("ConMOP", "ConOPID")
        End Sub

        Public Property ConOPID As Integer
        Public Property ConMConID As Integer
        Public Property ConOpType As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace
