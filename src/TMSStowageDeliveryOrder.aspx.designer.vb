Partial Public Class TMSStowageDeliveryOrder
End Class
