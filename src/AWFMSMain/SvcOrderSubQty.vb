Namespace Global.AWFMSMain
    ''' <summary>The quantity part (SvcOrderQuantity) that an order holds as OrderSubQtyID: what of it has come
    ''' into the warehouse so far. OrderSubQtyID is its key under the name the order gives it.</summary>
    Public Class SvcOrderSubQty
        Inherits AWFMSMainBase.SvcOrderQuantity

        Public Property OrderSubQtyID As Integer
            Get
                Return OrderQuantityID
            End Get
            Set(ByVal value As Integer)
                OrderQuantityID = value
            End Set
        End Property
    End Class
End Namespace
