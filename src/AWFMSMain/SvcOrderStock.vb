Namespace Global.AWFMSMain
    ''' <summary>The warehouse part of a house bill (table SvcOrderStock, key OrderStockID): whether, when and by whom its goods left the warehouse.</summary>
    Public Class SvcOrderStock
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderStock", "OrderStockID")
        End Sub

        Public Property OrderStockID As Integer
        Public Property StockOutFlag As Integer
        Public Property StockOutDate As Date
        Public Property StockOutPerNo As String
        Public Property StockCompanyNo As String = ""
        Public Property StockDate As Date
        Public Property StockNote As String = ""
        Public Property StockCode As String = ""
        Public Property StkGetType As Integer
        Public Property StockCutDate As Date
    End Class
End Namespace
