Namespace Global.Tatium.AWWMSMain
    ''' <summary>A warehouse receipt (table WMSInMain, key InMainID). Its columns join with the pages that use them.</summary>
    Public Class WMSInMain
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInMain", "InMainID")
        End Sub

        Public Property InMainID As Integer
    End Class
End Namespace
