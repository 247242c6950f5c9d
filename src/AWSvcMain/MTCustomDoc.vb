Namespace Global.AWSvcMain
    ''' <summary>A customs document kind (table MTCustomDoc, key CustomDocNo).</summary>
    Public Class MTCustomDoc
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTCustomDoc with CustomDocNo as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTCustomDoc", "CustomDocNo")
        End Sub

        ''' <summary>
        ''' Unlike several other classes, these Strings have no initializer, so they read Nothing
        ''' until set or loaded.
        ''' </summary>
        Public Property CustomDocNo As String
        Public Property RemberCode As String
        Public Property CustomDocNameC As String
        Public Property CustomDocNameE As String
        Public Property CustomDocType As Integer
        Public Property ValidFlag As Integer
        Public Property Note As String
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String

        ''' <summary>Reads the row whose CustomDocNo is strKey.</summary>
        Public Overloads Function LoadFromDB(ByVal strKey As String) As Boolean
            ' Overloads adds this String-key form beside the base class's LoadFromDB. It passes
            ' the key to LoadFromDBKey and returns its result.
            Return LoadFromDBKey(strKey)
        End Function
    End Class
End Namespace
