Partial Public Class BoardBMS
End Class
