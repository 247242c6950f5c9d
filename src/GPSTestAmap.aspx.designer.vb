Option Strict On
Option Explicit On

Partial Public Class GPSTestAmap
End Class
