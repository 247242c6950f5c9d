Partial Public Class TMSStowageCity
End Class
