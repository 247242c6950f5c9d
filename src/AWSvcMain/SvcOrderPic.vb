Namespace Global.AWSvcMain
    ''' <summary>
    ''' A file kept for a business record (order, house bill, car bill, stock bills, a master
    ''' record ...): where it lies under the file folder (system value 10210), its name and size,
    ''' the kind of document and who uploaded it when.
    ''' </summary>
    Public Class SvcOrderPic
        Inherits AWSysBase.SysBusinessObject

        Public Sub New()
            MyBase.New("SvcOrderPic", "OrderPicID")
        End Sub

        Public Property OrderPicID As Integer
        Public Property OrderBillID As Integer
        Public Property HBillID As Integer
        Public Property B2CExpressID As Integer
        Public Property ConBillID As Integer
        Public Property TrkCarBillID As Integer
        Public Property TrkProcessID As Integer
        Public Property TrkTruckBillID As Integer
        Public Property WMSInMainID As Integer
        Public Property WMSInPreMainID As Integer
        Public Property WMSOutMainID As Integer
        Public Property WMSOutPreMainID As Integer
        Public Property MTKeyNo As String = ""
        Public Property MTType As Integer
        Public Property ObjectNo As String = ""
        Public Property ObjectType As Integer
        Public Property PicDocumentNo As String = ""
        Public Property PicShowType As Integer
        Public Property PicFromType As Integer
        Public Property InnerType As Integer
        Public Property OutID1 As Integer
        Public Property OutID2 As Integer
        Public Property OutID3 As Integer
        Public Property OutID4 As Integer
        Public Property OutID5 As Integer
        Public Property PicFileName As String = ""
        Public Property PicPath As String = ""
        Public Property PicSize As String = ""
        Public Property MakingDate As Date
        Public Property MakingPersonNo As String = ""

    End Class
End Namespace
