Partial Public Class PG_FMS_ALL
End Class
