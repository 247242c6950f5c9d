Namespace Global.AWFMSMain
    ''' <summary>A trucking order (SvcTruckBill) on a dispatch car bill (CarBillID): its status and when it left.</summary>
    Public Class SvcTruckBill
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcTruckBill", "TruckBillID")
        End Sub

        Public Property TruckBillID As Integer
        Public Property CarBillID As Integer
        Public Property StatusTruckFlag As Integer
        Public Property ActDepDate As Date
    End Class
End Namespace
