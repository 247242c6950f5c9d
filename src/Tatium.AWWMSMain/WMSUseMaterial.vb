Namespace Global.Tatium.AWWMSMain
    ''' <summary>Material used on a warehouse job (table WMSUseMaterial, key UseMaterialID): UseCount of
    ''' MaterialNo at UnitPrice, UseFee in all, on the job MTInnerType / MTMainID / MTSubID.</summary>
    Public Class WMSUseMaterial
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSUseMaterial", "UseMaterialID")
        End Sub

        Public Property UseMaterialID As Integer
        Public Property MTInnerType As Integer
        Public Property MTMainID As Integer
        Public Property MTSubID As Integer
        Public Property MaterialNo As String = ""
        Public Property UserNo As String = ""
        Public Property UseCount As Decimal
        Public Property UnitPrice As Decimal
        Public Property UseFee As Decimal
        Public Property MaterialNote As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
    End Class
End Namespace
