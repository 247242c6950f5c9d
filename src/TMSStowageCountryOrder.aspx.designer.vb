Partial Public Class TMSStowageCountryOrder
End Class
