Option Strict On
Option Explicit On


Partial Public Class B2CScanChkMatch
End Class
