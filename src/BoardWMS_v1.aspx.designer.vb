Option Strict On
Option Explicit On

Partial Public Class BoardWMS_v1
End Class
