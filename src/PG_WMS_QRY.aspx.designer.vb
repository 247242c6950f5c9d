Partial Public Class PG_WMS_QRY
End Class
