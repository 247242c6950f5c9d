Namespace Global.AWSvcMain
    ''' <summary>A carrier line (table MTLiner, key LinerNo); ClassNo 2 a shipping line.</summary>
    Public Class MTLiner
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Binds the object to table MTLiner with LinerNo as its key field.
        ''' </summary>
        Public Sub New()
            MyBase.New("MTLiner", "LinerNo")
        End Sub

        ''' <summary>
        ''' The String properties start as "", so a new line never holds Nothing in them.
        ''' </summary>
        Public Property LinerNo As String = ""
        Public Property RemberCode As String = ""
        Public Property ValidFlag As Integer
        Public Property LinerNameC As String = ""
        Public Property LinerType As Integer
        Public Property LinerNameE As String = ""
        Public Property StandarCode As String = ""
        Public Property Note As String = ""
        ''' <summary>
        ''' ClassNo is a String, so a shipping line is tested by comparing it with "2" rather than
        ''' the number 2.
        ''' </summary>
        Public Property ClassNo As String = ""
        Public Property DeleteFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

        ''' <summary>Reads the line whose number is strLinerNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strLinerNo As String) As Boolean
            ' Overloads adds this String-key form beside the base class's LoadFromDB. It returns
            ' the result of LoadFromDBKey.
            Return LoadFromDBKey(strLinerNo)
        End Function
    End Class
End Namespace
