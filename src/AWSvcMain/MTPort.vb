Namespace Global.AWSvcMain
    ''' <summary>A port (table MTPort, key PortNo).</summary>
    Public Class MTPort
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTPort", "PortNo")
        End Sub

        Public Property PortNo As String = ""
        Public Property ValidFlag As Integer
        Public Property StandarCode As String = ""
        Public Property PortNameE As String = ""
        Public Property PortNameC As String = ""
        Public Property PortNameCFS As String = ""
        Public Property PortNameCY As String = ""
        Public Property LinerNo As String = ""
        Public Property CountryNo As String = ""
        Public Property RemberCode As String = ""
        Public Property Note As String = ""
        ''' <summary>The kinds of the port: a bit per kind (2^ConstValue).</summary>
        Public Property PortType As Integer

        ''' <summary>Reads the port whose number is strPortNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strPortNo As String) As Boolean
            Return LoadFromDBKey(strPortNo)
        End Function
    End Class
End Namespace
