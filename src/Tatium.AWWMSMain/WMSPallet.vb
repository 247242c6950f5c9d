Namespace Global.Tatium.AWWMSMain
    ''' <summary>A pallet in a warehouse location (table WMSPallet, key PalletID); PalletPcsQty pieces put on it, OutPcsQty of them gone out.</summary>
    Public Class WMSPallet
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSPallet", "PalletID")
        End Sub

        Public Property PalletID As Integer
        Public Property PalletFlowCode As String = ""
        Public Property LocationNo As String = ""
        Public Property PalletBarCode As String = ""
        Public Property PalletPcsQty As Decimal
        Public Property OutPcsQty As Decimal
        Public Property InMainID As Integer
        Public Property UseCount As Integer
        Public Property AddType As Integer
        Public Property PalletCargoNos As String = ""
        Public Property PalletCargoNames As String = ""
        Public Property PltFreezeFlag As Integer
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
    End Class
End Namespace
