Namespace Global.AWSvcMain
    ''' <summary>A QR code label: made by whom and when, and where and by whom it was used.</summary>
    Public Class QRCodeTB
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("QRCodeTB", "QRCodeID")
        End Sub

        Public Property QRCodeID As Integer
        Public Property QRCode As String = ""
        Public Property SubCode As String = ""
        Public Property UseFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property UseDate As Date
        Public Property UsePersonNo As String = ""
        Public Property DepartmentNo As String = ""
        Public Property UseNote As String = ""
        Public Property WareHouseNo As String = ""
    End Class
End Namespace
