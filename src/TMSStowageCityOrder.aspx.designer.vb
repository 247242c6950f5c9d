Partial Public Class TMSStowageCityOrder
End Class
