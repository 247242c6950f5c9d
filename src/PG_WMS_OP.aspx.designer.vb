Partial Public Class PG_WMS_OP
End Class
