Namespace Global.Tatium.AWWMSMain
    ''' <summary>A line of a processing bill of materials (table WMSMTPrcDetail, key WMSPrcDetailID; WMSProcessID is the bill).</summary>
    Public Class WMSMTPrcDetail
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("WMSMTPrcDetail", "WMSPrcDetailID")
        End Sub

        Public Property WMSPrcDetailID As Integer
        Public Property WMSProcessID As Integer
        Public Property PrcInnerType As Integer
        Public Property PrcDetailType As Integer
        Public Property SubCargoNo As String = ""
        Public Property SubPackageID As String = ""
        Public Property SubCargoQty As Decimal
        Public Property PrcDetailNote As String = ""
    End Class
End Namespace
