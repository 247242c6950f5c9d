Imports Tatium.AWSysBase
Imports Tatium.AWFinMain

Public Class SvcInvoiceinfo
    Inherits AWWebSvrCtl.SysPageBase

#Region " 声明  "

    Public oInvo As New SvcInvoice
    Public oHBL As New AWFMSMain.SvcCBPartBill
    Public lHBLID As Int32
    Public strFeeIDs As String
    Public lCDType As Int32
    '判定是否加载成功
    Public lOK As Int32 = -1
    Public strName As String = ""
#End Region

    Public Sub New()
        ' Load is attached by hand here; also adding Handles Me.Load would run Page_Load twice per
        ' request.
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

End Class
