Option Strict On
Option Explicit On


Partial Public Class B2CScanOut
End Class
