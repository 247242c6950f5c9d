Partial Public Class PG_WMS_IN
End Class
