Namespace Global.Tatium.AWWMSMain
    ''' <summary>A bar-code printing order: MakeCount labels of a customer's goods (table BCOrder, key BCOrderID).</summary>
    Public Class BCOrder
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' The table name and key column passed here are the same names the BCOrder table and
            ' the BCOrderID property below use.
            MyBase.New("BCOrder", "BCOrderID")
        End Sub

        ''' <summary>
        ''' BCOrderID is an Integer, so it is 0 on a new object until a value is loaded or set.
        ''' </summary>
        Public Property BCOrderID As Integer
        ''' <summary>
        ''' Each string property starts as an empty string rather than Nothing, so string work on a
        ''' freshly made order never meets a null.
        ''' </summary>
        Public Property BCOrderObjectNo As String = ""
        Public Property BCOrderCargoNo As String = ""
        Public Property BCOrderNote As String = ""
        Public Property MakeCount As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property BCOrderOverFlag As Integer
        Public Property BCOrderOverDate As Date
        Public Property BCOrderOverPersonNo As String = ""
        Public Property BCOrderDate As Date
        Public Property BCOrderCode As String = ""
        Public Property BCOrderFlowNo As String = ""
    End Class
End Namespace
