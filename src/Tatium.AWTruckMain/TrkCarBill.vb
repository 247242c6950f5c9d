Namespace Global.Tatium.AWTruckMain
    ''' <summary>A dispatch car bill (TrkCarBill): its status and when the car actually left.</summary>
    Public Class TrkCarBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("TrkCarBill", "TrkCarBillID")
        End Sub

        Public Property TrkCarBillID As Integer
        Public Property CarBillStatus As Integer
        Public Property CarActDepartDate As Date
        Public Property CarTypeNo As String = ""
    End Class
End Namespace
