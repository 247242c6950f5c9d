Namespace Global.AWSvcMain
    ''' <summary>
    ''' A kind of accident (table MTAccident, key AccidentNo), kept as a tree: a child's number is
    ''' its father's number followed by two digits.
    ''' </summary>
    Public Class MTAccident
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTAccident", "AccidentNo")
        End Sub

        Public Property AccidentNo As String = ""
        Public Property AcdNameC As String = ""
        Public Property AcdNameE As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property DeleteFlag As Integer
        Public Property FatherNo As String = ""
        Public Property SubLevel As Integer
        Public Property AccidentType As Integer
        Public Property DepartmentNo As String = ""
        Public Property Note As String = ""
        Public Property MakingPersonNo As String = ""
        Public Property Makingdate As Date
        Public Property AcdSysPoint As Decimal

        ''' <summary>Reads the accident kind whose number is strAccidentNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strAccidentNo As String) As Boolean
            Return LoadFromDBKey(strAccidentNo)
        End Function
    End Class
End Namespace
