Namespace Global.Tatium.AWWMSMain
    ''' <summary>A storage location of a warehouse (table MTLocation, key LocationNo; FatherNo is the warehouse).</summary>
    Public Class MTLocation
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTLocation", "LocationNo")
        End Sub

        Public Property LocationNo As String = ""
        Public Property MixCargoFlag As Integer
        Public Property MixOrderFlag As Integer

        ''' <summary>Reads the location whose number is strLocationNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strLocationNo As String) As Boolean
            Return LoadFromDBKey(strLocationNo)
        End Function
    End Class
End Namespace
