Option Strict On
Option Explicit On


Partial Public Class TMSPicOrderSubList
End Class
