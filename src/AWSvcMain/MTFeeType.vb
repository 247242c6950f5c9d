Namespace Global.AWSvcMain
    ''' <summary>A kind of fee (table MTFeeType, key FeeTypeNo).</summary>
    Public Class MTFeeType
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("MTFeeType", "FeeTypeNo")
        End Sub

        Public Property FeeTypeNo As String = ""
        Public Property FeeTypeNameC As String = ""

        ''' <summary>Reads the fee type whose number is strFeeTypeNo.</summary>
        Public Overloads Function LoadFromDB(ByVal strFeeTypeNo As String) As Boolean
            Return LoadFromDBKey(strFeeTypeNo)
        End Function
    End Class
End Namespace
