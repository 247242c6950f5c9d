Namespace Global.Tatium.AWWMSMain
    ''' <summary>A material type (table MTMatType, key MatTypeNo): a tree of types under FatherNo.</summary>
    Public Class MTMatType
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTMatType", "MatTypeNo")
        End Sub

        Public Property MatTypeNo As String
        Public Property MatTypeNameC As String
        Public Property MatTypeNameE As String
        Public Property RemberCode As String
        Public Property LargeClassFlag As Integer
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property Note As String
        Public Property FatherNo As String
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
        Public Property MatAmount As Double

        ''' <summary>Reads the row whose MatTypeNo is strKey.</summary>
        Public Overloads Function LoadFromDB(ByVal strKey As String) As Boolean
            Return LoadFromDBKey(strKey)
        End Function
    End Class
End Namespace
