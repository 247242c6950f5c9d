Partial Public Class TMSStowageCountry
End Class
