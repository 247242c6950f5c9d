Namespace Global.AWSvcMain
    ''' <summary>A contact person of a business object (table MTContact, key ContactNo).</summary>
    Public Class MTContact
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTContact with ContactNo as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTContact", "ContactNo")
        End Sub

        Public Property ContactNo As String
        Public Property ContactNameC As String
        Public Property WorkTel1 As String
        Public Property FaxCode1 As String
        Public Property EMail As String
        ''' <summary>
        ''' ObjectNo names the business object the contact belongs to, the key of MTObject.
        ''' </summary>
        Public Property ObjectNo As String
        Public Property ValidFlag As Integer
        ''' <summary>
        ''' ValidFlag and DeleteFlag are kept as separate Integer flags.
        ''' </summary>
        Public Property DeleteFlag As Integer
    End Class
End Namespace
