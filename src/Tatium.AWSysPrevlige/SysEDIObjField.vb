Namespace Global.Tatium.AWSysPrevlige
    ''' <summary>A field of an EDI import object: the column it is read from and how it is matched.</summary>
    Public Class SysEDIObjField
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SysEDIObjField", "EDIObjFieldID")
        End Sub

        Public Property EDIObjFieldID As Integer
        Public Property EDIObjectID As Integer
        Public Property EDIFieldType As Integer
        Public Property EDIFieldNote As String = ""
        Public Property MatchColIdx As Integer
        Public Property DataType As Integer
        Public Property MTMatchSQL As String = ""
        Public Property FieldCvtScript As String = ""
        Public Property FieldDefValue As String = ""
        Public Property MustFlag As Integer
        Public Property ObjPropertyName As String = ""
        Public Property ValidFlag As Integer
        Public Property FieldName As String = ""
    End Class
End Namespace
