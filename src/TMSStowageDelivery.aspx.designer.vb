Partial Public Class TMSStowageDelivery
End Class
