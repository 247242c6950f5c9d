Namespace Global.Tatium.AWWMSMain
    ''' <summary>A piece (bar code) of a received line (table WMSInItemDtl, key ItemDtlID), with its issued and allocated quantities and its check.</summary>
    Public Class WMSInItemDtl
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSInItemDtl", "ItemDtlID")
        End Sub

        Public Property ItemDtlID As Integer
        Public Property ConBillID As Integer
        Public Property OutPreItemID As Integer
        Public Property DtlBarCode As String = ""
        Public Property DtlQty As Decimal
        Public Property DtlOutQty As Decimal
        Public Property DtlAllocateQty As Decimal
        Public Property CheckFlag As Integer
        Public Property CheckDate As Date
        Public Property CheckPersonNo As String = ""
        Public Property DtlOutDate As Date
        Public Property DtlMKDate As Date
        Public Property MakingDate As Date
        Public Property DtlOutPreDate As Date
        Public Property ProductionDate As Date
        Public Property ItemWeight As Decimal
    End Class
End Namespace
