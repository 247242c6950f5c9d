Option Strict On
Option Explicit On

Partial Public Class GPSTestAmap1
End Class
