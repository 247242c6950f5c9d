Option Strict On
Option Explicit On

Partial Public Class SysAllUploadCliNew
End Class
