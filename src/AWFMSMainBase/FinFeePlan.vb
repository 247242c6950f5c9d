Namespace Global.AWFMSMainBase
    ''' <summary>A month's planned amount of a finance subject for a section (table FinFeePlan, key FeePlanID).</summary>
    Public Class FinFeePlan
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("FinFeePlan", "FeePlanID")
        End Sub

        Public Property FeePlanID As Integer
        Public Property FeePlanYear As Integer
        Public Property FeePlanMonth As Integer
        Public Property FeeFinItemNo As String
        Public Property FeePlanAmount As Decimal
        Public Property SessionNo As String
        Public Property validflag As Integer
        Public Property MakingPersonNo As String
        Public Property MakingDate As Date
    End Class
End Namespace
