Namespace Global.Tatium.AWTruckMain
    ''' <summary>A pallet of an order bill (table TrkPallet, key TrkPalletID).</summary>
    Public Class TrkPallet
        Inherits AWSysBase.SysBusinessObject

        ''' <summary>
        ''' Hands the base object the table name and its key column, as each business object in this
        ''' namespace does for its own table.
        ''' </summary>
        Public Sub New()
            MyBase.New("TrkPallet", "TrkPalletID")
        End Sub

        Public Property TrkPalletID As Integer
        Public Property OrderBillID As Integer
        ''' <summary>
        ''' String properties start as empty strings rather than Nothing, so the text fields of a
        ''' new pallet can be read without a null check.
        ''' </summary>
        Public Property PalletFlowCode As String = ""
        Public Property PalletBarCode As String = ""
        Public Property PalletCode As String = ""
        Public Property LocationNo As String = ""
        Public Property PalletPcsQty As Decimal
        Public Property PalletCargoNames As String = ""
        ''' <summary>
        ''' Date properties left unset keep the default Date value, 1 January of year 1.
        ''' </summary>
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""
        Public Property PalletWTQty As Decimal
        Public Property CheckFlag As Integer
        Public Property CheckDate As Date
        Public Property CheckPersonNo As String = ""
        Public Property PalletVolQty As Decimal
        Public Property OverFlag As Integer
        Public Property OverDate As Date
        Public Property OverPersonNo As String = ""
    End Class
End Namespace
