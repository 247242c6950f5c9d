Namespace Global.AWSvcMain
    ''' <summary>A dangerous goods entry (table TsDanger, key UNCode).</summary>
    Public Class TsDanger
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TsDanger", "UNCode")
        End Sub

        Public Property UNCode As String

        ''' <summary>Reads the row whose UNCode is strKey.</summary>
        Public Overloads Function LoadFromDB(ByVal strKey As String) As Boolean
            Return LoadFromDBKey(strKey)
        End Function
    End Class
End Namespace
