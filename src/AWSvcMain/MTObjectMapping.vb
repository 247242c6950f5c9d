Namespace Global.AWSvcMain
    ''' <summary>Another party's code for a business object (table MTObjectMapping, key ObjectMappingID).</summary>
    Public Class MTObjectMapping
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            ' Binds the object to table MTObjectMapping with key column ObjectMappingID. That key
            ' is the Integer property below, and this class adds no LoadFromDB overload of its
            ' own.
            MyBase.New("MTObjectMapping", "ObjectMappingID")
        End Sub

        Public Property ObjectMappingID As Integer
        Public Property ObjectNo As String
        Public Property ObjectMappingCode As String
        Public Property ObjectMappingFlag As Integer
        Public Property ValidFlag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace
