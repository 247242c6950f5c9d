Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>One constant (table SysConst): a value of a constant type and its wording per language.</summary>
    Public Class SysConst
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysConst", "ConstIdx")
        End Sub

        Public Property ConstIdx As Integer
        Public Property ConstTypeID As Integer
        Public Property ConstValue As String
        Public Property Language0 As String
        Public Property Language1 As String
        Public Property Language2 As String
        Public Property OrderIdx As Integer
        Public Property ValidFlag As Integer
        Public Property Note As String
    End Class
End Namespace
