Option Strict On
Option Explicit On

Partial Public Class HandleWMSOP
End Class
