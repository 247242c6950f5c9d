Partial Public Class PG_WMS_OUT
End Class
